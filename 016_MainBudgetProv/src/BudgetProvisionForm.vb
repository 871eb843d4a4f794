' Declares the controls of a window that shows budget provisions as a toolbar-driven grid and a
' ZedGraph chart inside split panels, with a context menu and print options, and connects their
' events to handler methods in one registration routine. That routine has to run before the form
' is created, because it does nothing afterwards. Until it runs, none of the listed controls
' reacts to clicks, selection changes or chart mouse events.
Imports GesFineBdd.BddMod
Imports ZedGraph
Imports GesFineClass

Partial Public Class BudgetProvisionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are declared WithEvents, so assigning a new control to one re-attaches any
    ''' Handles-clause handlers to the new instance. Subscriptions added with AddHandler in
    ''' Handler_F_BP stay on the instance they were added to.
    ''' </summary>
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_BP_Grid As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_BP_Graph As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_BP_Budget As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolbarSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_BP_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_BP_Generate As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_BP_Calc As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_BP_Column As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents M_BP_ColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_ColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_BP_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_BP_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_BP_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents L_BP_GroupingBy As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CB_BP_GroupingBy As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents OuterSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents InnerSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_BP_DisplayDeltaCumul As System.Windows.Forms.CheckBox
    Friend WithEvents CB_BP_DisplayDelta As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RB_BP_ByQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents RB_BP_ByMonth As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The grid's loss of focus and its column width changes are both routed to handlers in
    ''' Handler_F_BP.
    ''' </summary>
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_BP_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_BP_Forecast As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_BP_Real As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_BP_Delta As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The ZedGraph chart's resize, mouse, context-menu and point-value events are all hooked in
    ''' Handler_F_BP rather than through Handles clauses.
    ''' </summary>
    Friend WithEvents ChartControl As ZedGraphControl
    Friend WithEvents ContextMenu_BP As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents M_BP_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_BP_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_Generate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_BP_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProviderComponent As System.Windows.Forms.HelpProvider
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents Btn_BP_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents M_BP_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_BP_Editor As System.Windows.Forms.ToolStripButton
    Friend WithEvents M_BP_Editor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents L_BP_CurrencyAlert As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CB_BP_DateReference As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents L_BP_DateReference As System.Windows.Forms.ToolStripLabel
    Friend WithEvents L_BP_Filter As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' Opening this drop-down calls LoadProfileClick first. Its four menu items are wired to the
    ''' profile, page setup, preview and print handlers.
    ''' </summary>
    Friend WithEvents Btn_BP_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents M_BP_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_BP_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TB_BP_PrintTitle As System.Windows.Forms.ToolStripTextBox

#Region "Handler de la PlugInsInterface"
    ''' <summary>
    ''' Activation des Handlers de la PluginInterface
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Handler_F_BP()
        Try
            ' Created becomes True once the form's window has been made, so handlers are only
            ' wired while the form is still unshown. A later call returns without subscribing
            ' anything. AddHandler does not check for existing subscriptions, so each extra call
            ' made before creation makes every handler run once more per event.
            If Me.Created = True Then Return

            ' Closed fires whether the menu was left by clicking an item or dismissed, so
            ' ProcessPendingEvents runs after every use of the context menu.
            AddHandler ContextMenu_BP.Closed, AddressOf ProcessPendingEvents
            ' CheckStateChanged fires on unchecking as well as checking, and for changes made in
            ' code. The grid and graph handlers therefore run for both states.
            AddHandler Btn_BP_Grid.CheckStateChanged, AddressOf OnGridButtonClick
            AddHandler Btn_BP_Graph.CheckStateChanged, AddressOf OnGraphButtonClick
            AddHandler Btn_BP_Add.Click, AddressOf OnAddButtonClick
            AddHandler Btn_BP_Modify.Click, AddressOf OnModifyButtonClick
            AddHandler Btn_BP_Editor.Click, AddressOf OnEditorButtonClick
            AddHandler Btn_BP_Generate.Click, AddressOf OnGenerateButtonClick
            AddHandler Btn_BP_Collapse.Click, AddressOf OnCollapseButtonClick
            AddHandler Btn_BP_Expand.Click, AddressOf OnExpandButtonClick
            AddHandler CB_BP_Budget.SelectedIndexChanged, AddressOf OnBudgetSelectionChanged
            AddHandler CB_BP_GroupingBy.SelectedIndexChanged, AddressOf OnViewModeChanged
            AddHandler CB_BP_DateReference.SelectedIndexChanged, AddressOf OnSynthesisModeChanged
            ' The context-menu items go to their own handler methods, separate from the matching
            ' toolbar buttons above, so a change to one action may need to be made in both places.
            AddHandler M_BP_Modify.Click, AddressOf OnModifyMenuClick
            AddHandler M_BP_Add.Click, AddressOf OnAddMenuClick
            AddHandler M_BP_Editor.Click, AddressOf OnOpenEditorClick
            AddHandler M_BP_Generate.Click, AddressOf OnGenerateClick
            AddHandler M_BP_Collapse.Click, AddressOf OnCollapseClick
            AddHandler M_BP_Expand.Click, AddressOf OnExpandClick
            AddHandler M_BP_Delete.Click, AddressOf OnDeleteBudgetClick
            ' ContextMenuBuilder lets the handler change the chart's right-click menu just before
            ' it appears. PointValueEvent supplies the tooltip text shown for a hovered data
            ' point.
            AddHandler ChartControl.ContextMenuBuilder, AddressOf AddGraphContextMenu
            AddHandler ChartControl.PointValueEvent, AddressOf FormatPointValue
            AddHandler ChartControl.Resize, AddressOf ResizeGraphPane
            AddHandler ChartControl.MouseMove, AddressOf UpdateCursorOnHover
            ' The handler for ZedGraph's MouseDownEvent returns a Boolean that tells the control
            ' whether the click was consumed. When it is not consumed, the chart's own zoom or pan
            ' handling still runs.
            AddHandler ChartControl.MouseDownEvent, AddressOf HandleGraphClick
            ' When the selection moves between the two radio buttons, CheckedChanged fires on
            ' both: one is unchecked and the other checked. Each switch therefore runs both
            ' handlers.
            AddHandler RB_BP_ByQuarter.CheckedChanged, AddressOf OnQuarterChecked
            AddHandler RB_BP_ByMonth.CheckedChanged, AddressOf OnMonthChecked
            AddHandler CB_BP_DisplayDelta.CheckedChanged, AddressOf OnDisplayDeltaChanged
            AddHandler CB_BP_DisplayDeltaCumul.CheckedChanged, AddressOf OnDisplayDeltaCumulChanged
            ' Key presses on the two delta check boxes are handled separately from their
            ' CheckedChanged events.
            AddHandler CB_BP_DisplayDelta.KeyDown, AddressOf OnDisplayDeltaKeyDown
            AddHandler CB_BP_DisplayDeltaCumul.KeyDown, AddressOf OnDisplayDeltaCumulKeyDown
            AddHandler Btn_BP_Refresh.Click, AddressOf RefreshPluginData
            AddHandler DataGrid.LostFocus, AddressOf ToggleMultiSelect
            ' ColumnWidthChanged fires once for each column whose width changes, whether the user
            ' dragged it or code set it.
            AddHandler DataGrid.ColumnWidthChanged, AddressOf SaveColumnWidth2
            AddHandler M_BP_ColumnDisplay.Click, AddressOf OnLoadGridColumns
            AddHandler M_BP_ColumnReset.Click, AddressOf OnColumnResetClick
            AddHandler Btn_BP_Calc.Click, AddressOf OnCalculateClick
            AddHandler Btn_BP_Print.DropDownOpening, AddressOf LoadProfileClick
            AddHandler M_BP_PrintProfile.Click, AddressOf PrintProfileClick
            AddHandler M_BP_PageSetup.Click, AddressOf PageSetupClick
            AddHandler M_BP_PrintPreview.Click, AddressOf PrintPreviewClick
            AddHandler M_BP_Print.Click, AddressOf PrintClick

        Catch ex As Exception
            ' The message shows the stack trace along with the error text. Handlers added before
            ' the failing line stay attached, so the form can be left partly wired.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, lnMsg.poChargement, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region


End Class
