Imports GesFineBdd.BddMod
Imports ZedGraph
Imports GesFineClass

Partial Public Class BudgetProvisionForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToggleButtonOne As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToggleButtonTwo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarComboBoxOne As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolbarSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolbarButtonOne As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarButtonTwo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarButtonThree As System.Windows.Forms.ToolStripButton
    Friend WithEvents DropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MenuItemOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolbarButtonFour As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarButtonFive As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarButtonSix As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarLabelOne As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolbarComboBoxTwo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents OuterSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents InnerSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents FilterCheckBoxOne As System.Windows.Forms.CheckBox
    Friend WithEvents FilterCheckBoxTwo As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OptionRadioOne As System.Windows.Forms.RadioButton
    Friend WithEvents OptionRadioTwo As System.Windows.Forms.RadioButton
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GridTextColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GridTextColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GridTextColumnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GridTextColumnFour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChartControl As ZedGraphControl
    Friend WithEvents ChartContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ChartMenuItemOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChartMenuItemThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartMenuItemFour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChartMenuItemFive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProviderComponent As System.Windows.Forms.HelpProvider
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolbarButtonSeven As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarMenuItemSix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarSeparatorThree As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolbarButtonEight As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarMenuItemSeven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarLabelTwo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolbarComboBoxThree As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolbarLabelThree As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolbarLabelFour As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolbarDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MenuItemEight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemNine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEleven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarTextBox As System.Windows.Forms.ToolStripTextBox

#Region "Handler de la PlugInsInterface"
    ''' <summary>
    ''' Activation des Handlers de la PluginInterface
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Handler_F_BP()
        ' Handlers are attached one by one with no rollback; if one fails, those already added
        ' stay attached and the rest are never wired.
        Try
            ' Wiring is skipped once the window handle exists, so this must be called before the
            ' form is shown. AddHandler does not skip existing subscriptions, so a second call
            ' before creation would make every handler below run twice per event.
            If Me.Created = True Then Return

            AddHandler ChartContextMenu.Closed, AddressOf ProcessPendingEvents
            AddHandler ToggleButtonOne.CheckStateChanged, AddressOf RunGraphPlugin
            AddHandler ToggleButtonTwo.CheckStateChanged, AddressOf OnGraphButtonClick
            AddHandler ToolbarButtonOne.Click, AddressOf OnRefreshClick
            AddHandler ToolbarButtonSeven.Click, AddressOf OpenBudgetEditor
            AddHandler ToolbarButtonEight.Click, AddressOf GenerateProvisions
            AddHandler ToolbarButtonTwo.Click, AddressOf CollapseTree
            AddHandler ToolbarButtonFour.Click, AddressOf ExpandTree
            AddHandler ToolbarButtonFive.Click, AddressOf OnExpandTreeClick
            ' SelectedIndexChanged also fires when the index is set in code, including while the
            ' combo boxes are filled.
            AddHandler ToolbarComboBoxOne.SelectedIndexChanged, AddressOf OnBudgetSelectionChanged
            AddHandler ToolbarComboBoxTwo.SelectedIndexChanged, AddressOf OnViewModeChanged
            AddHandler ToolbarComboBoxThree.SelectedIndexChanged, AddressOf OnSynthesisModeChanged
            AddHandler ToolbarMenuItemSix.Click, AddressOf OnRefreshToolClick
            AddHandler ChartMenuItemThree.Click, AddressOf OnRefreshMenuClick
            AddHandler ToolbarMenuItemSeven.Click, AddressOf OnOpenEditorClick
            AddHandler ChartMenuItemFour.Click, AddressOf OnGenerateClick
            AddHandler ChartMenuItemOne.Click, AddressOf OnCollapseClick
            AddHandler ChartMenuItemTwo.Click, AddressOf OnExpandClick
            AddHandler ChartMenuItemFive.Click, AddressOf OnDeleteBudgetClick
            ' ZedGraph raises this each time the chart's context menu is about to open, so items
            ' added there are rebuilt on every right-click.
            AddHandler ChartControl.ContextMenuBuilder, AddressOf AddGraphContextMenu
            ' Called for the point under the cursor; the returned string becomes the tooltip text.
            AddHandler ChartControl.PointValueEvent, AddressOf FormatPointValue
            AddHandler ChartControl.Resize, AddressOf ResizeGraphPane
            AddHandler ChartControl.MouseMove, AddressOf UpdateCursorOnHover
            AddHandler ChartControl.MouseDownEvent, AddressOf HandleGraphClick
            ' CheckedChanged fires for the button being unchecked as well as the one being
            ' checked, so each switch runs both handlers.
            AddHandler OptionRadioOne.CheckedChanged, AddressOf OnQuarterChecked
            AddHandler OptionRadioTwo.CheckedChanged, AddressOf OnMonthChecked
            ' CheckedChanged fires whenever Checked is set, whether by the user or by code.
            AddHandler FilterCheckBoxTwo.CheckedChanged, AddressOf OnGraphValueChanged
            AddHandler FilterCheckBoxOne.CheckedChanged, AddressOf OnGraphFilterChanged
            ' Both check boxes subscribe to KeyDown, so OnComboKeyUp also runs when a key is
            ' pressed on FilterCheckBoxOne.
            AddHandler FilterCheckBoxTwo.KeyDown, AddressOf OnComboKeyDown
            AddHandler FilterCheckBoxOne.KeyDown, AddressOf OnComboKeyUp
            AddHandler ToolbarButtonSix.Click, AddressOf RefreshPluginData
            AddHandler DataGrid.LostFocus, AddressOf ToggleMultiSelect
            ' Width changes made in code, such as restoring saved widths, raise this event as well
            ' as user resizing.
            AddHandler DataGrid.ColumnWidthChanged, AddressOf SaveColumnWidth2
            AddHandler MenuItemOne.Click, AddressOf OnLoadGridColumns
            AddHandler MenuItemTwo.Click, AddressOf OnDisplayColumnsChanged
            AddHandler ToolbarButtonThree.Click, AddressOf OnCalculateClick
            ' Runs on every opening of the drop-down, so its items are reloaded each time.
            AddHandler ToolbarDropDownButton.DropDownOpening, AddressOf LoadProfileClick
            AddHandler MenuItemEight.Click, AddressOf RunPluginActionClick
            AddHandler MenuItemNine.Click, AddressOf PageSetupClick
            AddHandler MenuItemTen.Click, AddressOf PrintPreviewClick
            AddHandler MenuItemEleven.Click, AddressOf PrintClick

        Catch ex As Exception
            ' The error is shown, not rethrown, so the caller goes on with a partly wired form.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, lnMsg.poChargement, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region


End Class
