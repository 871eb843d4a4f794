' Prepares the security board form: it wires every form, grid, menu and filter-control event once,
' fills captions, tooltips and filter combo boxes with localized text and data, and applies icons,
' fonts, colours, scaling and a saved column layout to the grid. When the form closes, it removes
' several working tables from the shared dataset. The methods depend on each other's order.
' DisplayFormControl passes the minimum-size fields to the scaling routine, and HandleLoad later
' reads those fields. The grid's CellValueNeeded and CellValuePushed handlers mean the grid's cell
' values come from code rather than from stored cell contents.
Imports System.IO
Imports GesFineBdd.BddMod
Imports PluginUIInterface.PluginSec
Imports GesFineMsg.Msg
Imports System.Environment.SpecialFolder
Imports GesFineBdd.GesFineColor
Imports GesFineBdd.GesFineCurrency
Imports GesFineBdd.GesFineString

Partial Public Class F_SBoard
    Inherits Form

    ''' <summary>
    ''' Minimum client size, passed to Set_ScaleVariableForm in DisplayFormControl and applied as
    ''' MinimumSize in HandleLoad. If the fields are never set, they stay at zero and MinimumSize
    ''' becomes 0 x 0, which imposes no limit.
    ''' </summary>
    Private iMinimumWidth As Integer
    Private iMinimumHeight As Integer

#Region "Form - Declare and Delegate"

    ''' <summary>
    ''' Subscribes each event handler of the form in a single pass.
    ''' </summary>
    Private Sub DeclareandDelegate()

        Try

            ' The Created guard attaches handlers only before the window exists. AddHandler adds a
            ' new subscription each time it runs, so a second call after creation would otherwise
            ' make every handler fire twice.
            If Not Created Then

                AddHandler Load, AddressOf HandleLoad
                AddHandler Shown, AddressOf HandleShown
                AddHandler FormClosing, AddressOf HandleClosing
                AddHandler FormClosed, AddressOf HandleClosed

                AddHandler oSaveSelectionButton.Click, AddressOf ValidatedSelection
                ' CellValueNeeded and CellValuePushed are the grid's virtual-mode hooks. Reading
                ' and writing a cell goes through these two handlers.
                AddHandler oDGVSecurity.CellValueNeeded, AddressOf DGV_CellValueNeeded
                AddHandler oDGVSecurity.CellValuePushed, AddressOf DGV_CellValuePushed
                AddHandler oDGVSecurity.CellDoubleClick, AddressOf DGV_CellDoubleClick
                AddHandler oDGVSecurity.CellMouseUp, AddressOf DGV_CellMouseUp
                AddHandler oDGVSecurity.CellToolTipTextNeeded, AddressOf DGV_CellToolTipTextNeeded
                AddHandler oDGVSecurity.LostFocus, AddressOf DGV_LostFocus
                AddHandler oDGVSecurity.ColumnWidthChanged, AddressOf DGV_ColumnWidthChanged
                AddHandler oDGVSecurity.ColumnDisplayIndexChanged, AddressOf DGV_ColumnDisplayIndexChanged
                AddHandler oDGVSecurity.ColumnHeaderMouseClick, AddressOf DGV_ColumnHeaderMouseClick
                AddHandler oDGVSecurity.MouseDown, AddressOf DGV_MouseDown
                AddHandler oColumnDropDown.Closed, AddressOf DropDown_Closed
                AddHandler oProjetMenuTool.Click, AddressOf RNameItem
                AddHandler oStockListLabel.Click, AddressOf RNoteItem
                AddHandler oRefreshToolIcon.Click, AddressOf RRatingItem
                AddHandler oNameTool.Click, AddressOf oDeleteIcon
                AddHandler oNoteTool.Click, AddressOf ModifMGroup
                AddHandler oRatingTool.Click, AddressOf oPlacementBoardIcon
                AddHandler oEditTool.Click, AddressOf oRemovePosition
                AddHandler oExclusiveEditTool.Click, AddressOf oRemovePositionLms
                AddHandler oDeleteTool.Click, AddressOf oEditComPositionIcon
                AddHandler oRemoveQuickReportTool.Click, AddressOf oRemoveComPositionIcon
                AddHandler oAdvancedReportTool.Click, AddressOf oEditComPositionLms
                AddHandler oPreferenceColumnToolIcon.Click, AddressOf oRemoveComPositionLms
                AddHandler oAddToWatchlistTool.Click, AddressOf oAddToWatchlistIcon
                AddHandler oExportPDFToolIcon.Click, AddressOf oRemoveFromWatchlistIcon
                AddHandler oCaClassLabel.Click, AddressOf ClassLabelClick
                ' The six filter combos each get their own KeyDown handler and their own
                ' SelectedIndexChanged handler. A change to one combo's filtering must be made in
                ' its matching pair of handlers.
                AddHandler oCurrencyCombo.KeyDown, AddressOf FilterConditionCurrency
                AddHandler oAlertCombo.KeyDown, AddressOf FilterConditionAlert
                AddHandler oEarningCombo.KeyDown, AddressOf FilterConditionOther
                AddHandler oActionTkCombo.KeyDown, AddressOf FilterConditionAction
                AddHandler oSiteImportCombo.KeyDown, AddressOf FilterConditionSite
                AddHandler oBankImportCombo.KeyDown, AddressOf FilterConditionBank
                AddHandler oCurrencyCombo.SelectedIndexChanged, AddressOf Selected_Currency
                AddHandler oAlertCombo.SelectedIndexChanged, AddressOf AlertAction
                AddHandler oEarningCombo.SelectedIndexChanged, AddressOf OtherAction
                AddHandler oActionTkCombo.SelectedIndexChanged, AddressOf Action
                AddHandler oSiteImportCombo.SelectedIndexChanged, AddressOf SiteAction
                AddHandler oBankImportCombo.SelectedIndexChanged, AddressOf BankAction
                AddHandler oValueTypeCombo.SelectedIndexChanged, AddressOf Selected_ValueType
                AddHandler oValueORCombo.KeyDown, AddressOf oAddValueOperator
                AddHandler oValueORCombo.SelectedIndexChanged, AddressOf RefreshObjectValue
                ' Each of the two numeric up-down controls has four handlers: value change, key
                ' press, key down and enter. Each control's Enter handler is named after the other
                ' control (oChangeNud2 for oValueUpDown, oChangeNud for oValuePushUpDown).
                AddHandler oValueUpDown.ValueChanged, AddressOf ChangeSValue
                AddHandler oValueUpDown.KeyPress, AddressOf ControlIsNumber
                AddHandler oValueUpDown.KeyDown, AddressOf oAddValueNud
                AddHandler oValueUpDown.Enter, AddressOf oChangeNud2
                AddHandler oValueORNudCombo.KeyDown, AddressOf oAddValueOperatorNud
                AddHandler oValueORNudCombo.SelectedIndexChanged, AddressOf Selected_Operator
                AddHandler oValuePushUpDown.ValueChanged, AddressOf ChangeSValue2
                AddHandler oValuePushUpDown.KeyPress, AddressOf ControlIsNumber2
                AddHandler oValuePushUpDown.KeyDown, AddressOf oAddValueNud2
                AddHandler oValuePushUpDown.Enter, AddressOf oChangeNud
                AddHandler oValueTextBox.KeyPress, AddressOf Value_KeyPress
                AddHandler oValueTextBox.Validated, AddressOf ChangeValue


            End If


        Catch ex As Exception

            ' Any failure while wiring is shown to the user with its message and stack trace, and
            ' is not rethrown. The form then opens with whatever handlers were attached before the
            ' error.
            OMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOf(GesFineMsg), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try


    End Sub

#End Region

#Region "Form - Declare Fonction Form - Display, Variable"

    ''' <summary>
    ''' Sets every user-visible text on the form and refills the filter combos. It reports failure
    ''' only through its False return and shows no message, so the caller must check the result.
    ''' </summary>
    Private Function DisplayForm(oF_SBoard As F_SBoard) As Boolean

        Try

            ' The localized title is a format string. The list name, upper-cased, replaces its {0}
            ' placeholder.
            oF_SBoard.Text = String.Format(ORM.GetString("InputBoardText"), Get_ListName(oSecurityList).ToUpper)
            oF_SBoard.oProjetMenuTool.Text = ORM.GetString("NavToolText")
            oF_SBoard.oRefreshToolIcon.ToolTipText = ORM.GetString("NavToolICODataTip")
            oF_SBoard.oSearchLabel.Text = ORM.GetString("NavLabelTextFilter")
            oF_SBoard.oStockListLabel.Text = ORM.GetString("NavLabelTextSecurity")
            oF_SBoard.oColumnToolIcon.Text = ORM.GetString("NavTooICOColumnlText")
            oF_SBoard.oExportPDFToolIcon.Text = ORM.GetString("NavToolICOExportPDFText")
            oF_SBoard.oCaClassLabel.Text = ORM.GetString("NavLabelTextClass")
            oF_SBoard.oQuickReportLabel.Text = ORM.GetString("NavLabelTextQR")
            oF_SBoard.oYearAgoLabel.Text = ORM.GetString("YearAgoText")

            ' Each combo filler receives that control's current text, selected value or index,
            ' plus bGlobalInProgress. Calling DisplayForm again therefore passes the existing
            ' choice back into the refill.
            Get_CurrencyCombo(oCurrencyCombo, True, oCurrencyCombo.Text, bGlobalInProgress)
            oF_SBoard.oAttentionLabel.Text = ORM.GetString("TitleAttentionText")
            Get_SecurityAlertStatus(oF_SBoard.oAlertCombo, "Search", True, oF_SBoard.oAlertCombo.SelectedValue, bGlobalInProgress)
            oF_SBoard.oOtherLabel.Text = ORM.GetString("TitleOtherText")
            Get_YesNoCombo(oF_SBoard.oEarningCombo, True, oF_SBoard.oEarningCombo.SelectedIndex, bGlobalInProgress)
            oF_SBoard.oTrackingELabel.Text = ORM.GetString("TitleTrackingText")
            oF_SBoard.oActionLabel.Text = ORM.GetString("TrackingActionText")
            Get_ClassAndSubClassFromTVCombo(oF_SBoard.oActionTkCombo, "Search", True, oF_SBoard.oActionTkCombo.SelectedValue, bGlobalInProgress)
            oF_SBoard.oSiteLabel.Text = ORM.GetString("TrackingSiteText")
            ' The Site and Bank source combos use the same filler. They differ in the
            ' SourceImportedData value and in the sixth argument, which is True for Site and False
            ' for Bank.
            Get_SourceCombo(oSiteImportCombo, "Search", SourceImportedData.Site, True, True, True, oF_SBoard.oSiteImportCombo.SelectedValue, bGlobalInProgress)
            oF_SBoard.oBankLabel.Text = ORM.GetString("TrackingBankText")
            Get_SourceCombo(oBankImportCombo, "Search", SourceImportedData.Bank, True, True, False, oF_SBoard.oBankImportCombo.SelectedValue, bGlobalInProgress)
            Get_SValueType(oF_SBoard.oValueTypeCombo, oF_SBoard.oValueTypeCombo.SelectedIndex, bGlobalInProgress)
            ' Both operator combos are filled together.
            Get_OperatorCombo(oF_SBoard.oValueORCombo, oF_SBoard.oValueORNudCombo, oF_SBoard.oValueORCombo.SelectedIndex, oF_SBoard.oValueORNudCombo.SelectedIndex, bGlobalInProgress)
            ' Set_OperatorNUDDisplay runs only after both operator combos are filled, because it
            ' takes both combos together with oValuePushUpDown.
            Set_OperatorNUDDisplay(oF_SBoard.oValueORCombo, oF_SBoard.oValueORNudCombo, oF_SBoard.oValuePushUpDown)
            oF_SBoard.oNameTool.Text = ORM.GetString("NavToolText")
            oF_SBoard.oNoteTool.Text = ORM.GetString("NavToolICORNoteText")
            oF_SBoard.oRatingTool.Text = ORM.GetString("NavToolICORRatingText")
            oF_SBoard.oEditTool.Text = ORM.GetString("NavToolICOEditText")
            oF_SBoard.oExclusiveEditTool.Text = ORM.GetString("NavToolICOExclusiveEditText")
            oF_SBoard.oDeleteTool.Text = ORM.GetString("NavToolICODeleteText")
            oF_SBoard.oRemoveQuickReportTool.Text = ORM.GetString("NavToolICORemoveQuickReportText")
            oF_SBoard.oAdvancedReportTool.Text = ORM.GetString("NavToolICOAdvancedReportText")
            oF_SBoard.oBatchReportTool.Text = ORM.GetString("NavToolICOBatchReportText")
            oF_SBoard.oPreferenceColumnToolIcon.Text = ORM.GetString("NavToolICOSetColumnText")
            oF_SBoard.oAddToWatchlistTool.Text = ORM.GetString("NavToolICOAddWatchlistText")
            ' Icon-only action columns get an empty header. Their meaning is carried by the column
            ' tooltip instead.
            oF_SBoard.oDeletePositionColumn.HeaderText = String.Empty
            oF_SBoard.oDeletePositionColumn.ToolTipText = ORM.GetString("NavToolICODeleteText")
            oF_SBoard.oQuantityColumn.HeaderText = ORM.GetString("Quantity")
            oF_SBoard.oYearAgoColumn.HeaderText = ORM.GetString("YearAgoText")
            oF_SBoard.oCreationColumn.HeaderText = ORM.GetString("MCreationText")
            oF_SBoard.oEditQtyColumn.HeaderText = String.Empty
            oF_SBoard.oEditQtyColumn.ToolTipText = ORM.GetString("SBoardToolICOEditQty")
            oF_SBoard.oEditPriceColumn.HeaderText = String.Empty
            oF_SBoard.oEditPriceColumn.ToolTipText = ORM.GetString("PTFToolICOEditPriceTip")
            oF_SBoard.oEditCostColumn.HeaderText = String.Empty
            oF_SBoard.oEditCostColumn.ToolTipText = ORM.GetString("PTFToolICOEditCostTip")
            oF_SBoard.oDelPtfColumn.HeaderText = String.Empty
            oF_SBoard.oDelPtfColumn.ToolTipText = ORM.GetString("SBoardToolICODelPtf")
            oF_SBoard.oSiteColumn.HeaderText = ORM.GetString("TrackingSiteText")
            oF_SBoard.oCurrencyColumn.HeaderText = ORM.GetString("CurrencyColumn")
            oF_SBoard.oAverageMonthColumn.HeaderText = ORM.GetString("ColumnAverageMonthWorkDay")
            oF_SBoard.oAverageMonthColumn.ToolTipText = ORM.GetString("ColumnTotalDayToolTipText")
            oF_SBoard.oBankColumn.HeaderText = ORM.GetString("TrackingBankText")
            oF_SBoard.oPriceSourceColumn.HeaderText = ORM.GetString("SortPriceSourceText")
            oF_SBoard.oPondColumn.HeaderText = ORM.GetString("TrackingPondText")
            oF_SBoard.oVIXGoldColumn.HeaderText = ORM.GetString("TrackingVIXGoldText")
            oF_SBoard.oUpPriceColumn.HeaderText = ORM.GetString("UpColumnPriceText")
            oF_SBoard.oUpPriceColumn.ToolTipText = ORM.GetString("UpColumnTicker")
            oF_SBoard.oLowPriceColumn.HeaderText = ORM.GetString("LowColumnPriceText")
            oF_SBoard.oLowPriceColumn.ToolTipText = ORM.GetString("LowColumnTicker")
            oF_SBoard.oOpenPriceColumn.HeaderText = ORM.GetString("OpenColumnPriceText")
            oF_SBoard.oOpenPriceColumn.ToolTipText = ORM.GetString("OpenColumnTicker")
            ' The leading space pads the localized caption inside the button.
            oF_SBoard.oSaveSelectionButton.Text = " " & ORM.GetString("SaveSelectionText")

            Return True

        Catch ex As Exception

            Return False

        End Try
    End Function

    ''' <summary>
    ''' Applies the visual setup: icon, font, scaling, images, styles and column layout. Like
    ''' DisplayForm, it reports failure only through its False return value.
    ''' </summary>
    Private Function DisplayFormControl(oF_SBoard As F_SBoard) As Boolean

        Try

            oF_SBoard.Icon = oIconLogoGesFine
            oF_SBoard.Font = oFontMain
            ' The panel scaling runs before the form-level scaling. The form-level call also
            ' receives the minimum-size fields that HandleLoad applies later.
            Set_ScalePanel(oF_SBoard, oF_SBoard.Controls, Nothing)
            ' 1000 and 750 are the width and height passed as the form's base size to the scaling
            ' routine.
            Set_ScaleVariableForm(oF_SBoard, 1000, 750, iMinimumWidth, iMinimumHeight)
            oF_SBoard.oProjetMenuTool.Image = oIcon.ImageList_generic.Images("Refresh")
            oF_SBoard.oStockListLabel.Image = oIcon.ImageList_generic.Images("Column")
            oF_SBoard.oRefreshToolIcon.Image = oIcon.ImageList_generic.Images("Find")
            ' Set_FontStyleAddOnly combines the main font's style with Underline for the
            ' quick-report label and with Bold for the search label. Size and family stay those of
            ' oFontMain.
            oF_SBoard.oQuickReportLabel.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
            oF_SBoard.oSearchLabel.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_SBoard.oSearchLabel.ForeColor = ColorTextTitle
            oF_SBoard.oSearchLabel.BackColor = ColorBackFlash
            oF_SBoard.oSecurityFilterSplitContainer.Panel1.ForeColor = ColorTextControl
            oF_SBoard.oValueTypeCombo.ForeColor = ColorTextControl
            ' The grid gets the shared read-only presentation first. The per-column alignments
            ' below are then set on top of it.
            Presentation_DGVReadOnly(oF_SBoard.oDGVSecurity)
            ' Header cells and body cells of the same columns are centred separately, because
            ' header alignment and DefaultCellStyle alignment are independent settings.
            oF_SBoard.oYearAgoColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oCreationColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oEditQtyColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oCurrencyColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oPriceSourceColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oAverageMonthColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oUpPriceColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oLowPriceColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oOpenPriceColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oEditPriceColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oYearAgoColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oCreationColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oEditQtyColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oCurrencyColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oPriceSourceColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oAverageMonthColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oUpPriceColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oLowPriceColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oOpenPriceColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_SBoard.oNameTool.Image = oIcon.ImageList_generic.Images("Refresh")
            oF_SBoard.oNoteTool.Image = oIcon.ImageList_generic.Images("CurrencyAction")
            oF_SBoard.oRatingTool.Image = oIcon.ImageList_generic.Images("Notification")
            oF_SBoard.oDeleteTool.Image = oIcon.ImageList_generic.Images("SiteImported")
            oF_SBoard.oBatchReportTool.Image = oIcon.ImageList_generic.Images("BankImported")
            oF_SBoard.oColumnToolIcon.Image = oIcon.ImageList_generic.Images("Sector")
            ' The current column set, together with the index column's position, gives the default
            ' layout. That default is stored in ColumnDefault.SBoard, so it is available for the
            ' reset below.
            ColumnDefault.SBoard = DGV_Reset_DisplayColumn(oF_SBoard.oDGVSecurity.Columns, oF_SBoard.oIndexColumn.Index)
            ' The saved layout string is checked against the grid's current column count. If the
            ' check fails, the stored key is overwritten with the default just computed.
            If DGV_Ctrl_DisplayColumn(oF_SBoard.oDGVSecurity.Columns.Count, GetXml_KeyString(XmlDocReference, CDefaultDisplaySecurity, NameOf(GesFineMsg))) = False Then

                SetXml_KeyValue(CDefaultDisplaySecurity, ColumnDefault.SBoard, NameOf(GesFineMsg))

            End If
            ' The key is read again after the possible reset and applied, so one path handles both
            ' the kept layout and the replaced one.
            DGV_Apply_DisplayColumn(oF_SBoard.oDGVSecurity.Columns, GetXml_KeyString(XmlDocReference, CDefaultDisplaySecurity, NameOf(GesFineMsg)), bGlobalInProgress)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

#End Region

#Region "Form - Declare Form - Event - Shared"

    ''' <summary>
    ''' Runs when the form loads. It enforces the minimum size, sets the help source and calls the
    ''' language routine from the control plugin.
    ''' </summary>
    Private Sub HandleLoad(sender As Object, e As EventArgs)

        Try

            MinimumSize = New Size(iMinimumWidth, iMinimumHeight)
            ' The help namespace comes from the reference XML document under the key
            ' "HelpNamespace".
            oHelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "HelpNamespace", String.Empty)

            ' The plugin path is the application's own directory combined with CLibFormControl.
            ' The static SetLanguageForm method of LibControl is then invoked through
            ' Run_SubStaticFromPlugin.
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, CLibFormControl), "LibControl", "SetLanguageForm", True)

        Catch ex As Exception

            ' As in the wiring step, errors are displayed with the stack trace and the form keeps
            ' loading.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOf(GesFineMsg), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Once the form has been shown, TopMost is cleared, so from then on the form can fall behind
    ''' other windows.
    ''' </summary>
    Private Sub HandleShown(sender As Object, e As EventArgs)

        TopMost = False

    End Sub

    ''' <summary>
    ''' CloseFormTopMost runs twice with the same sender and parent handle: with True here, while
    ''' closing, and with False in HandleClosed after the form has closed.
    ''' </summary>
    Private Sub HandleClosing(sender As Object, e As FormClosingEventArgs)

        CloseFormTopMost(sender, oHandleParent, True)

    End Sub

    ''' <summary>
    ''' After the form closes, removes the working tables it used from the shared dataset, so they
    ''' do not remain in oDataSetMain.
    ''' </summary>
    Private Sub HandleClosed(sender As Object, e As FormClosedEventArgs)

        Try

            'Suppress Variable
            CloseFormTopMost(sender, oHandleParent, False)

            ' DataTableCollection returns Nothing for an unknown name, but Remove by name throws
            ' for one. Each table is therefore removed only after a presence check. A form that
            ' never created a table closes without error.
            If oDataSetMain.Tables(CTableBoardImportSBK) IsNot Nothing Then

                oDataSetMain.Tables.Remove(CTableBoardImportSBK)

            End If

            If oDataSetMain.Tables(CTableSecurityTempMg) IsNot Nothing Then

                oDataSetMain.Tables.Remove(CTableSecurityTempMg)

            End If

            If oDataSetMain.Tables(CViewBoard) IsNot Nothing Then

                oDataSetMain.Tables.Remove(CViewBoard)

            End If

            If oDataSetMain.Tables(CTempTableWL) IsNot Nothing Then
                oDataSetMain.Tables.Remove(CTempTableWL)
            End If

        Catch ex As Exception

            ' A failure part-way through leaves any later tables in oDataSetMain. The error is
            ' only displayed.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOf(GesFineMsg), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
