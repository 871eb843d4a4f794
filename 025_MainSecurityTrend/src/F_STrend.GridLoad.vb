' Event handlers for the trend form's date pickers, range combos, reference index, display mode
' and calculation command, plus a loader that fills the trend grid. On a first load, RefreshGrid
' builds the security selection from two plugin trees and queries the Live table once per
' security. It adjusts prices by split ratio, can overlay live quotes, and copies the selected
' rows in sort order into a filter table whose row count sizes TrendGrid. The handlers share
' bGlobalInProgress as a re-entry guard and set bNeedUpdateModTrendGrid and
' bNeedUpdateModTrendGraph before calling RefreshData. _initialized lets the clamp handlers run
' only after a picker was changed outside a guarded section, or right after an Init handler.
Imports System.Globalization
Imports GFC = GesFineClass.GFC
Imports GesFineBdd
Imports PluginUIInterface

Partial Public Class F_STrend
    Inherits System.Windows.Forms.Form

#Region "Controls Handlers"
    ''' <summary>
    ''' When not guarded, marks grid and graph stale, stores the DateMaxCombo choice, resets both
    ''' pickers from the combo settings and reloads everything. Any exception is shown in a dialog
    ''' with its stack trace rather than propagated.
    ''' </summary>
    Private Sub HandleDateMaxSelection(ByVal e As Object, ByVal as1 As System.EventArgs)
        Try

            ' While bGlobalInProgress is True the form is changing controls in code, so a combo
            ' change then must neither save a setting nor trigger a reload.
            If Not bGlobalInProgress Then
                bNeedUpdateModTrendGrid = True
                bNeedUpdateModTrendGraph = True

                ' The DateMaxCombo selection is saved under its settings key before the pickers
                ' are recomputed from it.
                BddMod.SetXml_KeyValue(oSTrendMsg.GetString("str_AppKeyCalendarDateMaxFromToday"), CType(DateMaxCombo.SelectedValue, Integer), oSTrendMsg.GetString("str_AppName"))


                ' Both combo settings and both pickers are passed, so the date range is rebuilt
                ' from the current selections. The guard flag is passed in as well.
                BddMod.Get_DateMaxDTP(StartDatePicker, CType(DateMinCombo.SelectedValue, BddMod.CalendarDateMinFromDateMax), EndDatePicker, CType(DateMaxCombo.SelectedValue, BddMod.CalendarDateMaxFromToday), bGlobalInProgress, False) 'Control Value
                ' Runs only after the pickers hold their new values, so the reload uses the new
                ' range.
                RefreshData(BddMod.RefreshType.UpdateAll)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oSTrendMsg.GetString("str_AppName"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Runs only when not guarded and _initialized is True. _initialized is set by
    ''' MarkStartDateChanged for a picker change made outside a guarded section, or by
    ''' InitStartDateHandling. The handler keeps the start date no later than the end date, resets
    ''' DateMinCombo, reloads, then clears _initialized so the next run needs a new change.
    ''' </summary>
    Private Sub ClampStartDateToEnd(ByVal e As Object, ByVal as1 As System.EventArgs)
        Try

            If Not bGlobalInProgress AndAlso _initialized Then
                bNeedUpdateModTrendGrid = True
                bNeedUpdateModTrendGraph = True

                ' Raising bGlobalInProgress before writing StartDatePicker.Value and DateMinCombo
                ' makes every handler that tests the flag return at once. That keeps this clamp
                ' from re-entering itself and from marking the picker as changed. The flag must be
                ' lowered again before RefreshData, and the Catch lowers it too, or all guarded
                ' handlers would stay silent.
                bGlobalInProgress = True
                ' Only the date parts are compared, so differing times on the same day never move
                ' the start. Example: a start on the 10th with an end on the 5th sets the start to
                ' the 5th at midnight.
                If StartDatePicker.Value.Date > EndDatePicker.Value.Date Then
                    StartDatePicker.Value = EndDatePicker.Value.Date
                End If

                ' The start date now comes from the picker, so the relative preset in DateMinCombo
                ' is returned to its first entry.
                DateMinCombo.SelectedIndex = 0 '-- Reset CmbList
                DateMinCombo.Refresh()

                bGlobalInProgress = False
                RefreshData(BddMod.RefreshType.UpdateAll)
                ' Cleared after the reload, so a later ValueChanged from code that runs under the
                ' guard cannot re-trigger the clamp.
                _initialized = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oSTrendMsg.GetString("str_AppName"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of ClampStartDateToEnd for the end picker. It keeps the end date no earlier than the
    ''' start date and resets DateMaxCombo. Unlike the start clamp, it also recomputes the pickers
    ''' through Get_DateMinDTP before reloading.
    ''' </summary>
    Private Sub ClampEndDateToStart(ByVal e As Object, ByVal as1 As System.EventArgs)
        Try

            If Not bGlobalInProgress AndAlso _initialized Then
                bNeedUpdateModTrendGrid = True
                bNeedUpdateModTrendGraph = True

                bGlobalInProgress = True
                ' Example: an end on the 3rd with a start on the 8th moves the end to the 8th. An
                ' equal date is left alone.
                If EndDatePicker.Value.Date < StartDatePicker.Value.Date Then
                    EndDatePicker.Value = StartDatePicker.Value.Date
                End If

                DateMaxCombo.SelectedIndex = 0 '-- Reset CmbList
                DateMaxCombo.Refresh()

                bGlobalInProgress = False

                ' Get_DateMinDTP runs after the guard is lowered and is given the DateMinCombo
                ' setting and both pickers. DateMaxCombo was reset just above because the end date
                ' was set by hand.
                BddMod.Get_DateMinDTP(StartDatePicker, CType(DateMinCombo.SelectedValue, BddMod.CalendarDateMinFromDateMax), EndDatePicker, bGlobalInProgress, False) 'Control Value
                RefreshData(BddMod.RefreshType.UpdateAll)
                ' As in the start clamp, another run needs a new picker change or an Init call.
                _initialized = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oSTrendMsg.GetString("str_AppName"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Only records that the start picker changed outside a guarded section. The clamping itself
    ''' happens in ClampStartDateToEnd.
    ''' </summary>
    Private Sub MarkStartDateChanged(ByVal e As Object, ByVal as1 As System.EventArgs)
        If Not bGlobalInProgress Then
            _initialized = True
        End If
    End Sub
    ''' <summary>
    ''' End-picker counterpart of MarkStartDateChanged.
    ''' </summary>
    Private Sub MarkEndDateChanged(ByVal e As Object, ByVal as1 As System.EventArgs)
        If Not bGlobalInProgress Then
            _initialized = True
        End If
    End Sub
    ''' <summary>
    ''' Subscribes the change marker, then forces _initialized so the clamp runs once at once with
    ''' Nothing arguments. Each call adds another subscription, so it is meant to pair with
    ''' DetachStartDateHandler.
    ''' </summary>
    Private Sub InitStartDateHandling(ByVal e As Object, ByVal as1 As System.EventArgs)
        AddHandler StartDatePicker.ValueChanged, AddressOf MarkStartDateChanged
        Me._initialized = True
        Call ClampStartDateToEnd(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' End-picker counterpart: subscribes MarkEndDateChanged, forces _initialized and runs the end
    ''' clamp once.
    ''' </summary>
    Private Sub InitEndDateHandling(ByVal e As Object, ByVal as1 As System.EventArgs)
        AddHandler EndDatePicker.ValueChanged, AddressOf MarkEndDateChanged
        Me._initialized = True
        Call ClampEndDateToStart(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Removes one subscription added by InitStartDateHandling. After that, changes to the start
    ''' picker no longer set _initialized.
    ''' </summary>
    Private Sub DetachStartDateHandler(ByVal e As Object, ByVal as1 As System.EventArgs)
        RemoveHandler StartDatePicker.ValueChanged, AddressOf MarkStartDateChanged
    End Sub
    ''' <summary>
    ''' Removes one subscription added by InitEndDateHandling.
    ''' </summary>
    Private Sub DetachEndDateHandler(ByVal e As Object, ByVal as1 As System.EventArgs)
        RemoveHandler EndDatePicker.ValueChanged, AddressOf MarkEndDateChanged
    End Sub
    ''' <summary>
    ''' Text box and filter key presses both go to TB_KeyEnterToTab. Combo KeyDown events go to
    ''' CB_KeyEnterToTab instead.
    ''' </summary>
    Private Sub OnTextBoxKeyPress(ByVal e As Object, ByVal as1 As System.Windows.Forms.KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(as1)
    End Sub
    Private Sub OnFilterKeyPress(ByVal e As Object, ByVal as1 As System.Windows.Forms.KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(as1)
    End Sub
    ''' <summary>
    ''' Stores the chosen reference index in iIdIndiceRef and reloads. RefreshGrid adds that id to a
    ''' non-empty security selection when it is not already there.
    ''' </summary>
    Private Sub OnReferenceIndexChanged(ByVal e As Object, ByVal as1 As System.EventArgs)
        Try
            If Not bGlobalInProgress Then
                iIdIndiceRef = ReferenceIndexCombo.SelectedValue 'Control Value
                bNeedUpdateModTrendGraph = True
                bNeedUpdateModTrendGrid = True
                RefreshData(BddMod.RefreshType.UpdateAll)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oSTrendMsg.GetString("str_AppName"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub OnComboKeyDown(ByVal e As Object, ByVal as1 As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(as1)
    End Sub
    ''' <summary>
    ''' Persists the ToolbarLiveCombo index under its settings key. RefreshGrid overlays live quotes
    ''' only when that index is 1.
    ''' </summary>
    Private Sub OnDisplayModeChanged(ByVal e As Object, ByVal as1 As System.EventArgs)
        If Not bGlobalInProgress Then
            BddMod.SetXml_KeyValue(oSTrendMsg.GetString("str_AppKeyCalendarTrendValue"), ToolbarLiveCombo.SelectedIndex, oSTrendMsg.GetString("str_AppName")) 'Xml Value

            bNeedUpdateModTrendGrid = True
            bNeedUpdateModTrendGraph = True

            RefreshData(BddMod.RefreshType.UpdateAll)
        End If


    End Sub
    ''' <summary>
    ''' Not guarded by bGlobalInProgress, so the calculation runs whenever the event fires.
    ''' </summary>
    Private Sub OnRunCalculation(ByVal e As Object, ByVal as1 As System.EventArgs)
        BddMod.Run_Calc()
    End Sub
#End Region

#Region "Load Table"
    ''' <summary>
    ''' With bIsFirstLoad False, only the plugin's statistics command is run. Otherwise the method
    ''' builds the selection and rebuilds the filter table, and it reloads from the database unless
    ''' bWithoutThread is True or the refresh is display-only with the main table already present.
    ''' With bWithoutThread True, the live overlay and the row-count reset are also skipped, and the
    ''' grid is only invalidated.
    ''' </summary>
    Private Sub RefreshGrid(ByVal bIsFirstLoad As Boolean, ByVal eRefreshType As BddMod.RefreshType, ByVal bWithoutThread As Boolean)
        Dim sName As String = Nothing
        Dim aRowSource() As DataRow
        Dim oDtSource As DataTable
        Dim oColDgv As DataGridViewColumn
        'Add Category PlugIns
        Dim oPlugin As Object
        Dim bChkAllStatus, bChkStatus As Boolean
        Dim iIdList As Integer
        Dim sSelectionSecurityClass As String = Nothing
        Dim sSelectionSecurity As String = Nothing
        Dim sVerifCheck As String
        Dim oSecurityListCheck As BddMod.SecurityList
        Dim tTreeNodeFromTreeViewClass As TreeNode
        Dim iIndex As Integer
        Dim aSecurityId() As String
        Dim sRequest As String
        Dim datemin As Date
        Dim drGclose, dr2, dr3 As DataRow
        Dim dRatio As Double
        Try
            If bIsFirstLoad Then

                ' Runs the list plugin's value-list command before the selection trees are read.
                Dim sPathFile As String = IO.Path.Combine(My.Application.Info.DirectoryPath, GFC.sPathDllApp)
                Dim sNameTable As String = oSTrendMsg.GetString("str_DllListName")
                Dim sCmd1 As String = oSTrendMsg.GetString("str_DllListCmdValueList")
                Dim oParams1() As Object = {BddMod.oRM.GetString("str_DllListValueList"), True}
                BddMod.Run_SubStaticFromPlugin(sPathFile, sNameTable, sCmd1, oParams1)

                ' The checking-list tree yields the checked security ids as a comma list.
                ' bChkStatus becomes the all-checked state of that list's child nodes, when the
                ' node exists.
                oPlugin = BddMod.Get_Plugin(oSTrendMsg.GetString("str_StrCategoryClassificationCheckingList"), True)
                Dim oTree As TreeView = Nothing
                sSelectionSecurity = String.Empty
                bChkStatus = True

                If Not IsNothing(oPlugin) Then
                    oTree = CType(CType(oPlugin, IPlugin).ReturnControlOfItems(), TreeView)
                    sVerifCheck = String.Empty
                    oSecurityListCheck = BddMod.Get_SecurityListCheck(oTree, sVerifCheck)
                    iIdList = oSecurityListCheck.iIdList
                    sSelectionSecurity = BddMod.Get_SecurityListIdCheckedFromIdList(oTree, iIdList, True)

                    ' Sorted so that Array.BinarySearch below, which uses the same default string
                    ' comparer, gives a valid answer.
                    aSecurityId = sSelectionSecurity.Split(CChar(","))
                    Array.Sort(aSecurityId)


                    If oTree.Nodes(iIdList.ToString) IsNot Nothing Then
                        bChkStatus = BddMod.Treeview_CtrlAllCheckUnCheck(True, oTree.Nodes(iIdList.ToString).Nodes, 1)
                    End If

                    ' Example: selection "3,7" with iIdIndiceRef 5 gives no match, so the
                    ' selection becomes "3,7,5". An empty selection never gets the reference id.
                    If iIdIndiceRef > 0 AndAlso sSelectionSecurity <> String.Empty Then
                        If Array.BinarySearch(aSecurityId, iIdIndiceRef.ToString) < 0 Then
                            sSelectionSecurity &= "," & iIdIndiceRef.ToString
                        End If
                    End If

                End If

                oPlugin = BddMod.Get_Plugin(oSTrendMsg.GetString("str_StrCategoryClassificationClassList"), True)
                bChkAllStatus = True

                If Not IsNothing(oPlugin) Then
                    _classificationTree = CType(CType(oPlugin, IPlugin).ReturnControlOfItems(), TreeView)
                    bChkAllStatus = BddMod.Treeview_CtrlAllCheckUnCheck(True, _classificationTree.Nodes, 1)

                    ' _classNames is index-aligned with the top-level class nodes. Each entry
                    ' holds the sub-class ids returned for that node's Classification tag.
                    ReDim _classNames(_classificationTree.Nodes.Count - 1)
                    If Not _classificationTree Is Nothing Then
                        iIndex = 0
                        For Each tTreeNodeFromTreeViewClass In _classificationTree.Nodes
                            _classNames(iIndex) = BddMod.Get_ClassificationListIdSubClassFromClass(_classificationTree, CType(_classificationTree.Nodes(iIndex).Tag, BddMod.Classification).iClassification)
                            iIndex = iIndex + 1
                        Next
                    End If
                End If

                ' When the classification tree yields a security id list, the selection is
                ' narrowed to ids found in both lists.
                sSelectionSecurityClass = BddMod.Get_ClassificationListIdSecurity(_classificationTree, sSelectionSecurity)
                If sSelectionSecurityClass <> String.Empty Then
                    sSelectionSecurity = BddMod.Get_ListFilter(sSelectionSecurity, sSelectionSecurityClass, BddMod.FilterType.OnlyFilterIn)
                End If

                ' The filter label appears when either tree reports that not all of its items are
                ' checked.
                If bChkAllStatus = False OrElse bChkStatus = False Then
                    ToolbarFilterLabel.Visible = True
                Else
                    ToolbarFilterLabel.Visible = False
                End If

                'Verify if we need to add SecurityId PortFolio
                _pendingItems = BddMod.Get_SecurityIdInPortFolio()

                If Not bWithoutThread Then
                    ' A display-only refresh still reloads if the main trend table does not exist
                    ' yet, because everything below reads it.
                    If eRefreshType <> BddMod.RefreshType.UpdateOnlyDisplay OrElse BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendMainName")) Is Nothing Then
                        ' The lower bound is the start date moved back one day, then passed to
                        ' Get_DateLastWorkingDay with PreviousWorkingday. It is therefore earlier
                        ' than the picker date.
                        Dim datestart As String = BddMod.FormatDate_DateToBdd(BddMod.Get_DateLastWorkingDay(StartDatePicker.Value.AddDays(-1), CultureInfo.CurrentCulture, BddMod.WorkingDayType.PreviousWorkingday))
                        Dim dateEnd As String = BddMod.FormatDate_DateToBdd(EndDatePicker.Value)
                        Dim iIndexSec1 As Integer
                        iIndexSec1 = 0
                        ' An empty selection becomes a single NULL id, so the loop still runs
                        ' once. In SQL, IdSecurity=NULL matches no row, which leaves the main
                        ' table empty but loaded.
                        If sSelectionSecurity = String.Empty Then
                            aSecurityId = New String() {"NULL"}
                        Else
                            aSecurityId = sSelectionSecurity.Split(CChar(","))
                        End If
                        ' Do…Loop While runs at least once. Example: ids {3,7,9} load security 3
                        ' into the main table, then load 7 and 9 into TEMP_TABLE and import their
                        ' rows.
                        Do
                            ' The constant is formatted with the invariant culture, so the SQL
                            ' text always has a dot as decimal separator. It comes back as an
                            ' extra leading column.
                            sRequest = "select " & (365.25D).ToString(CultureInfo.InvariantCulture) & ", * from Live where IdSecurity=" & aSecurityId(iIndexSec1) & " and DateValue >= '" & datestart & "' and IdSecurity=" & aSecurityId(iIndexSec1) & " and DateValue <= '" & dateEnd & "' and IdSecurity=" & aSecurityId(iIndexSec1) & " order by DateValue, Time "
                            If iIndexSec1 = 0 Then
                                BddMod.LoadTableBddInTableDts(oSTrendMsg.GetString("str_TableTrendMainName"), sRequest, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                            Else
                                BddMod.LoadTableBddInTableDts("TEMP_TABLE", sRequest, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                                ' Every row returned for a later security is merged into the
                                ' main table. Zero rows add nothing.
                                For Each drTemp As DataRow In BddMod.oDataSetMain.Tables("TEMP_TABLE").Rows
                                    BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendMainName")).ImportRow(drTemp)
                                Next
                            End If
                            iIndexSec1 += 1
                        Loop While iIndexSec1 <= aSecurityId.Length - 1
                        ' TEMP_TABLE exists only when more than one security was queried, so it is
                        ' removed only when present.
                        If Not BddMod.oDataSetMain.Tables("TEMP_TABLE") Is Nothing Then
                            BddMod.oDataSetMain.Tables.Remove("TEMP_TABLE")
                        End If
                        ' Added after all loading. This date column is filled only by the live
                        ' overlay below.
                        BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendMainName")).Columns.Add(oSTrendMsg.GetString("str_TableHistoColumnDateTempFixForMerge"), GetType(Date))

                        For Each drGclose In BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendMainName")).Rows
                            ' The split ratio is looked up per row from its security id and the
                            ' picker range. A ratio of exactly 1 leaves the row untouched.
                            dRatio = BddMod.Get_SplitRatioDivision(oSTrendMsg.GetString("str_TableSplitColumnDateStartOfTrading"), CInt(drGclose.Item(oSTrendMsg.GetString("str_TableSplitColumnIdSecurity"))), StartDatePicker.Value, EndDatePicker.Value)
                            If dRatio <> 1 Then
                                drGclose.BeginEdit()
                                ' Example: close 100, ratio 2 and 2 rounding digits give 50.00.
                                ' With Price 60, the change becomes (60-50)/50*100 = 20.
                                drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnPriceClose")) = Math.Round(CDec(drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnPriceClose"))) / dRatio, CInt(drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnDecimalNumberToRound"))))
                                drGclose.Item(oSTrendMsg.GetString("str_TableTrendColumnChange")) = (CDec(drGclose.Item(oSTrendMsg.GetString("str_TableTrendColumnPrice"))) - CDec(drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnPriceClose")))) / CDec(drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnPriceClose"))) * 100

                                datemin = CDate(drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue")))
                                ' Annualizing divides by the day gap between DateValue and
                                ' DateLastDivSplit, so a zero gap skips it. Example: change 20
                                ' over 73.05 days gives 20/73.05*365.25 = 100.
                                If datemin.ToOADate - CDate(drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnDateLastDivSplit"))).ToOADate <> 0 Then
                                    drGclose.Item(oSTrendMsg.GetString("str_TableTrendColumnChangeAnnualize")) = CDec(drGclose.Item(oSTrendMsg.GetString("str_TableTrendColumnChange"))) / (CDate(drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue"))).ToOADate - CDate(drGclose.Item(oSTrendMsg.GetString("str_TableHistoColumnDateLastDivSplit"))).ToOADate) * 365.25
                                End If
                                drGclose.EndEdit()
                            End If
                        Next
                        ' Commits the split edits, so the rows are Unchanged before being copied
                        ' into the filter table.
                        BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendMainName")).AcceptChanges()

                        'Load Security of SecurityClass
                        BddMod.Load_SecurityClassSubClass(oSTrendMsg.GetString("str_TableTrendSecurityClassName"), sSelectionSecurity)
                        UpdateClassificationColumnHeader(Nothing, Nothing)
                    End If

                    ' Live mode replaces the price and change of each row with the newest live
                    ' quote, when one qualifies.
                    If ToolbarLiveCombo.SelectedIndex = 1 Then
                        'Update Change for Live
                        For Each dr2 In BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendMainName")).Rows
                            If Not BddMod.oDataSetLive.Tables(oSTrendMsg.GetString("str_TableTrendLiveName")) Is Nothing Then
                                ' DataRowCollection.Find looks the row up by primary key, so the
                                ' live table needs IdSecurity as its key.
                                dr3 = BddMod.oDataSetLive.Tables(oSTrendMsg.GetString("str_TableTrendLiveName")).Rows.Find(dr2.Item(oSTrendMsg.GetString("str_TableSplitColumnIdSecurity")))
                                If Not dr3 Is Nothing Then
                                    ' A quote counts only if its date and price are non-null, its
                                    ' date is after the row's DateValue, and its date lies within
                                    ' the picker range.
                                    If Not dr3.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue")) Is DBNull.Value AndAlso Not dr3.Item(oSTrendMsg.GetString("str_TableTrendColumnPrice")) Is DBNull.Value AndAlso CDate(dr3.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue"))).Date > CDate(dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue"))) AndAlso CDate(dr3.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue"))).Date <= EndDatePicker.Value AndAlso CDate(dr3.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue"))).Date >= StartDatePicker.Value.Date Then
                                        dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnDateTempFixForMerge")) = CDate(dr3.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue"))).Date
                                        dr2.Item(oSTrendMsg.GetString("str_TableTrendColumnPrice")) = dr3.Item(oSTrendMsg.GetString("str_TableTrendColumnPrice"))
                                        ' Change is recomputed against the split-adjusted close,
                                        ' as in the split step above.
                                        dr2.Item(oSTrendMsg.GetString("str_TableTrendColumnChange")) = (CDec(dr3.Item(oSTrendMsg.GetString("str_TableTrendColumnPrice"))) - CDec(dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnPriceClose")))) / CDec(dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnPriceClose"))) * 100
                                        ' A zero day gap keeps the previous ChangeAnnualize and
                                        ' moves to the next row, avoiding a division by zero.
                                        If CDate(dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue"))).ToOADate - CDate(dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnDateLastDivSplit"))).ToOADate = 0 Then
                                            Continue For
                                        End If
                                        dr2.Item(oSTrendMsg.GetString("str_TableTrendColumnChangeAnnualize")) = CDec(dr2.Item(oSTrendMsg.GetString("str_TableTrendColumnChange"))) / (CDate(dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnDateValue"))).ToOADate - CDate(dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnDateLastDivSplit"))).ToOADate) * 365.25
                                        Continue For
                                    End If
                                End If
                            End If
                            ' Reached only when no live quote was used, so the merge date column
                            ' holds a date exactly for the rows that were overlaid.
                            dr2.Item(oSTrendMsg.GetString("str_TableHistoColumnDateTempFixForMerge")) = DBNull.Value
                        Next
                    End If
                End If

                ' The filter table is a schema-only clone of the main table on first use, and is
                ' emptied on later loads. Its columns therefore always match the rows imported
                ' into it.
                If BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendFilterName")) Is Nothing Then
                    oDtSource = BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendMainName")).Clone
                    oDtSource.TableName = oSTrendMsg.GetString("str_TableTrendFilterName")
                    BddMod.oDataSetMain.Tables.Add(oDtSource)
                Else
                    BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendFilterName")).Clear()
                End If

                ' The sort comes from whichever grid column shows a sort glyph. DateColumn maps to
                ' DateValue, AverageColumn to PriceClose and MinColumn to Change. Any other
                ' column, or none, sorts by DateValue ascending.
                oColDgv = BddMod.DGV_Get_ColumnWithGlyph(TrendGrid)
                If Not oColDgv Is Nothing Then
                    Select Case oColDgv.Name
                        Case DateColumn.Name
                            If DateColumn.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                                sName = oSTrendMsg.GetString("str_TableTrendColumnDateValue") & " ASC"
                            Else
                                sName = oSTrendMsg.GetString("str_TableTrendColumnDateValue") & " DESC"
                            End If
                        Case AverageColumn.Name
                            If AverageColumn.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                                sName = oSTrendMsg.GetString("str_TableHistoColumnPriceClose") & " ASC"
                            Else
                                sName = oSTrendMsg.GetString("str_TableHistoColumnPriceClose") & " DESC"
                            End If
                        Case MinColumn.Name
                            If MinColumn.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                                sName = oSTrendMsg.GetString("str_TableTrendColumnChange") & " ASC"
                            Else
                                sName = oSTrendMsg.GetString("str_TableTrendColumnChange") & " DESC"
                            End If
                        Case Else
                            sName = oSTrendMsg.GetString("str_TableTrendColumnDateValue") & " ASC"
                    End Select
                Else
                    sName = oSTrendMsg.GetString("str_TableTrendColumnDateValue") & " ASC"
                End If
                If sSelectionSecurity <> String.Empty Then
                    ' Example: selection "3,7,5" builds the filter "IdSecurity in (3,7,5)". Rows
                    ' are imported in the chosen sort order. An empty selection leaves the filter
                    ' table empty.
                    aRowSource = BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendMainName")).Select(oSTrendMsg.GetString("str_TableSplitColumnIdSecurity") & " in (" & sSelectionSecurity & ")", sName)
                    For Each dr As DataRow In aRowSource
                        BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendFilterName")).ImportRow(dr)
                    Next
                    BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendFilterName")).AcceptChanges()
                End If

                ' The grid's row count is reset to 0 and then set from the filter table, so rows
                ' are rebuilt from it. Other refreshes only repaint the existing rows.
                If eRefreshType <> BddMod.RefreshType.UpdateOnlyDisplay AndAlso Not bWithoutThread Then
                    'Fill Dgv
                    TrendGrid.RowCount = 0
                    If Not BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendFilterName")) Is Nothing Then
                        TrendGrid.RowCount = BddMod.oDataSetMain.Tables(oSTrendMsg.GetString("str_TableTrendFilterName")).Rows.Count
                    End If
                    If Not TrendGrid.FirstDisplayedCell Is Nothing Then
                        TrendGrid.FirstDisplayedCell.Selected = False
                    End If
                Else
                    TrendGrid.Invalidate()
                End If

                ' The statistics text carries the current grid row count into the list plugin's
                ' statistics command. No selected-row text is sent.
                Dim sDgvStat As String = BddMod.SpaceEx(1) & String.Format(BddMod.oRM.GetString("str_DgvCountTopXFirstDisplayed"), TrendGrid.RowCount)
                Dim sSelecRowDgv As String = String.Empty


                Call BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GFC.sPathDllApp), oSTrendMsg.GetString("str_DllListName"), oSTrendMsg.GetString("str_DllListCmdStatistics"), New Object() {oSTrendMsg.GetString("str_DllListValueList"), sDgvStat, sSelecRowDgv})


                Call BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GFC.sPathDllApp), oSTrendMsg.GetString("str_DllListName"), oSTrendMsg.GetString("sdll_BddMinUpdateSshObjList"), New Object() {True})

                ' Only the first-load path clears the grid flag. bNeedUpdateModTrendGraph is left
                ' as it was for other code to handle.
                bNeedUpdateModTrendGrid = False
            Else
                Call BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GFC.sPathDllApp), oSTrendMsg.GetString("str_DllListName"), oSTrendMsg.GetString("str_DllListCmdShowGstatistics"), New Object() {oSTrendMsg.GetString("str_DllListValueList")})
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oSTrendMsg.GetString("str_AppName"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
#End Region

#Region "Update Config"
    ''' <summary>
    ''' Sets MaxColumn's header to the text of the selected classification node when the id is
    ''' positive and the tree has that node. Otherwise the default resource text is used.
    ''' RefreshGrid calls this with Nothing arguments after a reload, and it is skipped while
    ''' guarded.
    ''' </summary>
    Private Sub UpdateClassificationColumnHeader(ByVal e As Object, ByVal as1 As System.EventArgs)
        Try

            If Not bGlobalInProgress Then
                ' The selection is stored in iIdClassification even when no matching node exists
                ' and the default header is used.
                iIdClassification = CType(ToolbarClassificationCombo.ComboBox.SelectedValue, Integer)

                If iIdClassification > 0 AndAlso Not _classificationTree Is Nothing AndAlso Not _classificationTree.Nodes(CType(ToolbarClassificationCombo.ComboBox.SelectedValue, Integer).ToString) Is Nothing Then
                    MaxColumn.HeaderText = _classificationTree.Nodes(CType(ToolbarClassificationCombo.ComboBox.SelectedValue, Integer).ToString).Text
                Else
                    MaxColumn.HeaderText = BddMod.oRM.GetString("str_DgvCurrentClassificationHeaderText")
                End If
                ' Repaints just that column so the new header appears without a full grid refresh.
                TrendGrid.InvalidateColumn(MaxColumn.Index)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oSTrendMsg.GetString("str_AppName"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

End Class
