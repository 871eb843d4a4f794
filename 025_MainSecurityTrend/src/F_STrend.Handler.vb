' Attaches the trend form's event handlers to its toolbar buttons, date-range controls, rate
' spinner, reference index combo, DataGridView, ZedGraph chart and print menu in one place.
' Handler_F_STrend must run before the form's window is created, because the Created check makes
' any later call do nothing. If it runs twice before creation, every handler is attached twice and
' each event then runs its handler twice.
Imports GesFineClass
Imports GesFineBdd.BddMod
Imports ZedGraph

Partial Public Class F_STrend
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are declared WithEvents, but the handlers below are attached with AddHandler
    ''' instead of Handles clauses. Every field used below must already hold its control before
    ''' Handler_F_STrend runs. A field left as Nothing makes AddHandler throw, and the Catch block
    ''' reports that error.
    ''' </summary>
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents DateMaxCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DateMinCombo As System.Windows.Forms.ComboBox
    Friend WithEvents RateSpin As System.Windows.Forms.NumericUpDown
    Friend WithEvents RateLabel As System.Windows.Forms.Label
    Friend WithEvents EndDateLabel As System.Windows.Forms.Label
    Friend WithEvents StartDateLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityLabel As System.Windows.Forms.Label
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CalcButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoreButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ColumnDisplayMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnResetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarLiveCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolbarLiveLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents GrowthButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ComparisonButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TrendGrid As System.Windows.Forms.DataGridView
    Friend WithEvents StartDatePicker As GesFineClass.BufferedDateTimePicker
    Friend WithEvents EndDatePicker As GesFineClass.BufferedDateTimePicker
    Friend WithEvents HelpSource As System.Windows.Forms.HelpProvider
    Friend WithEvents TrendChart As ZedGraph.ZedGraphControl
    Friend WithEvents ReferenceIndexCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ReferenceIndexLabel As System.Windows.Forms.Label
    Friend WithEvents ToolbarSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarFilterLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolbarClassificationCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolbarClassificationLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ReportDropDown As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents PrintProfileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintRunMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintNameBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents AlertIconColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents TrendIconColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProductColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RegionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChangeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ShareColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RankColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AverageColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TrendColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NoteColumn As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Handler"

    ''' <summary>
    ''' The method attaches handlers without checking whether they are already attached. Handlers
    ''' attached before an exception stay attached, and those after the failing line are skipped.
    ''' </summary>
    Public Sub Handler_F_STrend()
        'avec gestion des erreurs
        Try
            ' Created only becomes True once the window handle exists, so the wiring happens while
            ' the form is still being set up.
            If Me.Created = False Then
                ' CheckStateChanged fires whenever the button's check state changes, whether the
                ' user clicks it or code sets Checked. Handlers here therefore also run on changes
                ' made by code.
                AddHandler GrowthButton.CheckStateChanged, AddressOf OnGrowthButtonClick
                AddHandler ComparisonButton.CheckStateChanged, AddressOf OnComparisonButtonClick
                AddHandler RefreshButton.Click, AddressOf OnPluginUpdated
                AddHandler ToolbarClassificationCombo.SelectedIndexChanged, AddressOf UpdateClassificationColumnHeader
                AddHandler ToolbarLiveCombo.SelectedIndexChanged, AddressOf OnDisplayModeChanged
                AddHandler DateMinCombo.SelectedIndexChanged, AddressOf OnDateMinChanged
                AddHandler DateMaxCombo.SelectedIndexChanged, AddressOf HandleDateMaxSelection
                ' Validated fires only after focus leaves a picker and validation succeeds.
                ' ValueChanged fires on every change, including scrolling inside the open
                ' calendar. The pickers therefore get both events, and DropDown and CloseUp
                ' handlers mark when the calendar opens and closes.
                AddHandler StartDatePicker.Validated, AddressOf ClampStartDateToEnd
                AddHandler EndDatePicker.Validated, AddressOf ClampEndDateToStart
                AddHandler StartDatePicker.ValueChanged, AddressOf MarkStartDateChanged
                AddHandler EndDatePicker.ValueChanged, AddressOf MarkEndDateChanged
                AddHandler StartDatePicker.DropDown, AddressOf DetachStartDateHandler
                AddHandler EndDatePicker.DropDown, AddressOf DetachEndDateHandler
                AddHandler StartDatePicker.CloseUp, AddressOf InitStartDateHandling
                AddHandler EndDatePicker.CloseUp, AddressOf InitEndDateHandling
                ' The two pickers get key handlers with different names: the start picker uses
                ' OnTextBoxKeyPress and the end picker uses OnFilterKeyPress.
                AddHandler StartDatePicker.KeyPress, AddressOf OnTextBoxKeyPress
                AddHandler EndDatePicker.KeyPress, AddressOf OnFilterKeyPress
                ' The rate spinner gets four handlers: one for value changes, one for typed
                ' characters, one for the Enter key, and one for when it gains focus.
                AddHandler RateSpin.ValueChanged, AddressOf UpdateParameterLine
                AddHandler RateSpin.KeyPress, AddressOf OnKeyDecimalSeparator
                AddHandler RateSpin.KeyDown, AddressOf OnKeyEnterToTab
                AddHandler RateSpin.Enter, AddressOf NudSelectClicked
                AddHandler ReferenceIndexCombo.SelectedIndexChanged, AddressOf OnReferenceIndexChanged
                AddHandler ReferenceIndexCombo.KeyDown, AddressOf OnComboKeyDown
                ' Configuration pour le dataGridview
                AddHandler TrendGrid.CellValueNeeded, AddressOf FormatCellValue
                AddHandler TrendGrid.CellFormatting, AddressOf ApplyCellForecolor
                AddHandler TrendGrid.CellContentClick, AddressOf HandleCellClick
                AddHandler TrendGrid.CellMouseEnter, AddressOf ShowLinkCursor
                AddHandler TrendGrid.CellMouseLeave, AddressOf ResetCellStyle
                AddHandler TrendGrid.LostFocus, AddressOf ResetMultiSelect
                ' The width and display-order events also fire when code changes a column. Loading
                ' saved column settings therefore triggers these save handlers as well.
                AddHandler TrendGrid.ColumnHeaderMouseClick, AddressOf SortColumnOnHeaderClick
                AddHandler TrendGrid.ColumnWidthChanged, AddressOf SaveColumnWidth
                AddHandler TrendGrid.ColumnDisplayIndexChanged, AddressOf SaveColumnOrder
                ' configuration pour le zedgraph 
                AddHandler TrendChart.ContextMenuBuilder, AddressOf BuildGraphContextMenu
                AddHandler TrendChart.PointValueEvent, AddressOf BuildTooltipText
                AddHandler TrendChart.MouseMove, AddressOf UpdateMouseStatus
                AddHandler TrendChart.MouseDownEvent, AddressOf HandleGraphMouseDown
                AddHandler TrendChart.MouseUpEvent, AddressOf HandleGraphMouseUp
                AddHandler TrendChart.Resize, AddressOf ResizeGraphPane
                AddHandler TrendChart.ZoomEvent, AddressOf HandleGraphZoom
                AddHandler ColumnDisplayMenuItem.Click, AddressOf LoadColumnSettings
                AddHandler ColumnResetMenuItem.Click, AddressOf ApplyDefaultColumns
                AddHandler CalcButton.Click, AddressOf OnRunCalculation
                ' DropDownOpening runs each time the report menu opens, before its items are
                ' shown, so the printing profile is loaded again on every opening.
                AddHandler ReportDropDown.DropDownOpening, AddressOf LoadPrintingProfile
                AddHandler PrintProfileMenuItem.Click, AddressOf PrintGridWithProfile
                AddHandler PageSetupMenuItem.Click, AddressOf ShowPageSetup
                AddHandler PrintPreviewMenuItem.Click, AddressOf ShowPrintPreview
                AddHandler PrintRunMenuItem.Click, AddressOf PrintTrendGrid
            End If
        Catch ex As Exception
            ' The dialog shows the exception message followed by its stack trace on a new line.
            ' The identifier string in the second argument is passed to oMsg.ShowDialog unchanged.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "4c11ca42-3e24-415d-8b1f-9f2541f9ecc2", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
