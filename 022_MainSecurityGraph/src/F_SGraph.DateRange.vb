' Builds the min/max/open/close/difference caption for the price chart and hands it to a plugin,
' fills cells of a price-history grid from a shared DataSet table, and works out how far back the
' chart's start date must reach so indicators have enough history. UpdateDateRange reads the
' form's indicator combos and numeric inputs, asks UpdateDateRange_Ind and UpdateDateRange_Other
' for candidate start dates, and keeps the earliest. Every method catches its own exceptions and
' reports them in a dialog titled "Zg_PMain". After an error the date functions return the date
' reached so far or the date they were given.
Imports GesFineClass.DynamicControl
Imports System.Xml.Serialization
Imports System.IO

Partial Public Class F_SGraph
    Inherits Form

    Private Sub GraphImprovement()
        Try
            ' The chart's Tag carries the statistics of the plotted range. A Tag of another type
            ' makes this conversion fail, and the Catch reports it.
            Dim rGraphTag As GesFineBdd.BddMod.GraphTag = graphique.Tag
            Dim strSpace As String = GesFineBdd.BddMod.SpaceEx(1)

            Dim strGraphTagChanged As String

            ' The caption is built only when dbMin and dbMax no longer hold Double.MaxValue and
            ' Double.MinValue, and not both are zero. Otherwise an empty caption is sent to the
            ' plugin.
            If (rGraphTag.dbMin <> Double.MaxValue AndAlso rGraphTag.dbMax <> Double.MinValue) AndAlso (rGraphTag.dbMin <> 0 OrElse rGraphTag.dbMax <> 0) Then
                ' Labels come from the resource manager, and the blocks are separated by four
                ' spaces. Prices use the security's decimal settings. Difference is close minus
                ' open: open 50 and close 55 give 5.
                strGraphTagChanged = GesFineBdd.BddMod.SpaceEx(1) & GesFineBdd.BddMod.oRM.GetString("str_Min") & GesFineBdd.BddMod.SpaceEx(1) & ":" & GesFineBdd.BddMod.SpaceEx(1) & GesFineBdd.BddMod.FormatNumber_Transaction(rGraphTag.dbMin, strSecurity.iDecimalMaxPrice, strSecurity.iDecimalDisplayPrice, True, False) & GesFineBdd.BddMod.SpaceEx(4) & GesFineBdd.BddMod.oRM.GetString("str_Max") & GesFineBdd.BddMod.SpaceEx(1) & ":" & GesFineBdd.BddMod.SpaceEx(1) & GesFineBdd.BddMod.FormatNumber_Transaction(rGraphTag.dbMax, strSecurity.iDecimalMaxPrice, strSecurity.iDecimalDisplayPrice, True, False) & GesFineBdd.BddMod.SpaceEx(4) & GesFineBdd.BddMod.oRM.GetString("str_Open") & GesFineBdd.BddMod.SpaceEx(1) & ":" & GesFineBdd.BddMod.SpaceEx(1) & GesFineBdd.BddMod.FormatNumber_Transaction(rGraphTag.dbBegin, strSecurity.iDecimalMaxPrice, strSecurity.iDecimalDisplayPrice, True, False) & GesFineBdd.BddMod.SpaceEx(4) & GesFineBdd.BddMod.oRM.GetString("str_Close") & GesFineBdd.BddMod.SpaceEx(1) & ":" & GesFineBdd.BddMod.SpaceEx(1) & GesFineBdd.BddMod.FormatNumber_Transaction(rGraphTag.dbEnd, strSecurity.iDecimalMaxPrice, strSecurity.iDecimalDisplayPrice, True, False) & GesFineBdd.BddMod.SpaceEx(4) & GesFineBdd.BddMod.oRM.GetString("str_Difference") & GesFineBdd.BddMod.SpaceEx(1) & ":" & GesFineBdd.BddMod.SpaceEx(1) & GesFineBdd.BddMod.FormatNumber_Transaction(rGraphTag.dbEnd - rGraphTag.dbBegin, strSecurity.iDecimalMaxPrice, strSecurity.iDecimalDisplayPrice, True, False)
                ' The percentage is added only for a nonzero open, so there is no division by
                ' zero. Dividing by Math.Abs keeps the sign tied to the direction of the move.
                ' Open 50 and close 55 give 5 / 50 * 100 = 10, shown with two decimals.
                If rGraphTag.dbBegin <> 0 Then
                    strGraphTagChanged = strGraphTagChanged & GesFineBdd.BddMod.SpaceEx(1) & "(" & GesFineBdd.BddMod.SpaceEx(1) & GesFineBdd.BddMod.FormatNumber_Transaction((rGraphTag.dbEnd - rGraphTag.dbBegin) / Math.Abs(rGraphTag.dbBegin) * 100, 2, 2, True, False) & "%" & GesFineBdd.BddMod.SpaceEx(1) & ")"
                End If
            Else
                strGraphTagChanged = String.Empty
            End If

            ' The plugin is loaded from ToolGraph.dll in the application folder, and the static
            ' method is invoked by name with the chart name, the caption and a one-space string.
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "ToolGraph.dll"), "ToolGraph.ZedGraph", "GraphImprovement_Deplace", New Object() {"Zg_PMain", strGraphTagChanged, strSpace})

            'Display Equalization
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "ToolGraph.dll"), "ToolGraph.ZedGraph", "SetAutoScale", New Object() {True})

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Zg_PMain", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies cell values on demand from a DataGridViewCellValueEventArgs. Column names are
    ''' strRowName plus a fixed suffix, so one method can serve several grids. Row e.RowIndex of the
    ''' table backs grid row e.RowIndex. The row after it is treated as the previous session, so the
    ''' table is expected in newest-first order.
    ''' </summary>
    Private Sub PositionSelectionChanged(ByVal CurrentSecurity As GesFineBdd.BddMod.SecurityStock, ByVal DataView As DataGridView, ByVal e As DataGridViewCellValueEventArgs, ByVal strSecurityTableName As String, ByVal strRowName As String)
        Try
            ' Nothing is written while bGlobalInProgress is set, when the table is missing, or
            ' when the grid asks for a row past the end of the table. In those cases e.Value keeps
            ' whatever the grid passed in.
            If SecurityManageVariable.bGlobalInProgress = False AndAlso GesFineBdd.BddMod.oDataSetMain.Tables(strSecurityTableName) IsNot Nothing AndAlso e.RowIndex < GesFineBdd.BddMod.oDataSetMain.Tables(strSecurityTableName).Rows.Count Then
                Dim strRow As DataRow = GesFineBdd.BddMod.oDataSetMain.Tables(strSecurityTableName).Rows(e.RowIndex)

                Select Case DataView.Columns(e.ColumnIndex).Name
                    Case strRowName & "PpDate"
                        e.Value = CDate(strRow("Date")).ToShortDateString()
                    Case strRowName & "PpPrice"
                        e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(CDec(strRow("Close")), CurrentSecurity.iDecimalMaxPrice, CurrentSecurity.iDecimalDisplayPrice, True, False)
                    Case strRowName & "PpEvolutionP"
                        ' The last table row has no older row to compare with, so its change cells
                        ' stay blank.
                        If e.RowIndex < GesFineBdd.BddMod.oDataSetMain.Tables(strSecurityTableName).Rows.Count - 1 Then
                            Dim strPreviousRow As DataRow = GesFineBdd.BddMod.oDataSetMain.Tables(strSecurityTableName).Rows(e.RowIndex + 1)
                            ' Relative change against the older row: close 110 against 100 gives
                            ' 0.1, shown as "10.00%". A zero previous close raises an exception
                            ' that the Catch reports.
                            Dim d As Decimal = (CDec(strRow("Close")) - CDec(strPreviousRow("Close"))) / CDec(strPreviousRow("Close"))
                            e.Value = (Math.Round(d * 100, 2)).ToString("0.00") & "%"
                        Else
                            e.Value = String.Empty
                        End If
                    Case strRowName & "PpEvolution"
                        If e.RowIndex < GesFineBdd.BddMod.oDataSetMain.Tables(strSecurityTableName).Rows.Count - 1 Then
                            Dim strPreviousRow As DataRow = GesFineBdd.BddMod.oDataSetMain.Tables(strSecurityTableName).Rows(e.RowIndex + 1)
                            e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(CDec(strRow("Close")) - CDec(strPreviousRow("Close")), CurrentSecurity.iDecimalMaxPrice, CurrentSecurity.iDecimalDisplayPrice, True, False)
                        Else
                            e.Value = String.Empty
                        End If

                    Case strRowName & "PpVolumeTitre"
                        ' DBNull and non-positive volumes display as blank. Volume is formatted
                        ' with the price decimal settings.
                        If strRow("Volume") IsNot DBNull.Value AndAlso CDec(strRow("Volume")) > 0 Then
                            e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(CDec(strRow("Volume")), CurrentSecurity.iDecimalMaxPrice, CurrentSecurity.iDecimalDisplayPrice, True, False)
                        Else
                            e.Value = String.Empty
                        End If
                    Case strRowName & "PpVolumeTransaction"
                        If strRow("CashVolume") IsNot DBNull.Value AndAlso CDec(strRow("CashVolume")) > 0 Then
                            e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(CDec(strRow("CashVolume")), CurrentSecurity.iDecimalMaxPrice, CurrentSecurity.iDecimalDisplayPrice, True, False)
                        Else
                            e.Value = String.Empty
                        End If
                    Case strRowName & "PpHighPrice"
                        If strRow("High") IsNot DBNull.Value AndAlso CDec(strRow("High")) > 0 Then
                            e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(CDec(strRow("High")), CurrentSecurity.iDecimalMaxPrice, CurrentSecurity.iDecimalDisplayPrice, True, False)
                        Else
                            e.Value = String.Empty
                        End If
                    Case strRowName & "PpSession"
                        If strRow("Session") IsNot DBNull.Value AndAlso CDec(strRow("Session")) > 0 Then
                            ' The session count is formatted with zero decimals.
                            e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(CDec(strRow("Session")), 0, 0, True, False)
                        Else
                            e.Value = String.Empty
                        End If

                End Select
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Zg_PMain", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "ComputeDateRange"
    ''' <summary>
    ''' Update the date range. Select the best dateFrom with all the range parameters
    ''' </summary>
    ''' <param name="CurrentForm"></param>
    ''' <returns>Newly date range</returns>
    ''' <remarks></remarks>
    Private Function UpdateDateRange(ByVal CurrentForm As F_SGraph) As Date
        ' The date part of TxtDate1 is the baseline start. d only ever moves earlier from here.
        Dim defaultDateFrom As Date = CurrentForm.TxtDate1.Value.Date
        Dim d As Date = defaultDateFrom

        Try

            Dim dNewDateFrom As Date

            'MA
            dNewDateFrom = UpdateDateRange_Ind(CType(CurrentForm.CmbCouleur2.SelectedValue, GesFineBdd.BddMod.PGraphIndicator), defaultDateFrom, CurrentForm.TxtVariable1.Value, CurrentForm.TxtVariable2.Value, CurrentForm.TxtVariable3.Value)
            ' Keeping the earliest candidate gives the widest lookback among the slots. A
            ' candidate later than the baseline, such as one from a negative input, is ignored.
            If dNewDateFrom < d Then d = dNewDateFrom
            dNewDateFrom = UpdateDateRange_Ind(CType(CurrentForm.CmbCouleur3.SelectedValue, GesFineBdd.BddMod.PGraphIndicator), defaultDateFrom, CurrentForm.TxtVariable4.Value, CurrentForm.TxtVariable5.Value, CurrentForm.TxtVariable6.Value)
            If dNewDateFrom < d Then d = dNewDateFrom

            'Global
            dNewDateFrom = UpdateDateRange_Other(CType(CurrentForm.CmbCouleur4.SelectedValue, GesFineBdd.BddMod.PGraphOther), defaultDateFrom, CurrentForm.TxtVariable7.Value, CurrentForm.TxtVariable8.Value, CurrentForm.TxtVariable9.Value)
            ' Each "other" slot is tested the same way as the moving-average slots, with its own
            ' three inputs.
            If dNewDateFrom < d Then d = dNewDateFrom
            dNewDateFrom = UpdateDateRange_Other(CType(CurrentForm.CmbCouleur5.SelectedValue, GesFineBdd.BddMod.PGraphOther), defaultDateFrom, CurrentForm.TxtVariable10.Value, CurrentForm.TxtVariable11.Value, CurrentForm.TxtVariable12.Value)
            If dNewDateFrom < d Then d = dNewDateFrom
            ' The third "other" slot takes its inputs from the TxtUserMax controls rather than
            ' TxtVariable controls.
            dNewDateFrom = UpdateDateRange_Other(CType(CurrentForm.CmbCouleur6.SelectedValue, GesFineBdd.BddMod.PGraphOther), defaultDateFrom, CurrentForm.TxtUserMax1.Value, CurrentForm.TxtUserMax2.Value, CurrentForm.TxtUserMax3.Value)
            If dNewDateFrom < d Then d = dNewDateFrom

            ' Return value is the earliest start date found across all five slots.
            UpdateDateRange = d
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Zg_PMain", MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On error, the date returned may already have been pulled back by the slots handled
            ' before the failure.
            UpdateDateRange = d
        End Try
    End Function

    ''' <summary>
    ''' Compute the date range of the indicator
    ''' </summary>
    ''' <param name="Indicator">Type of indicator</param>
    ''' <param name="CurrentDateFrom">Initial date from</param>
    ''' <param name="I1">MA 1</param>
    ''' <param name="I1L">MA 1 lag</param>
    ''' <param name="I1O">MA 1 offset</param>
    ''' <returns>The newly date range</returns>
    ''' <remarks></remarks>
    Private Function UpdateDateRange_Ind(ByVal Indicator As GesFineBdd.BddMod.PGraphIndicator, ByVal CurrentDateFrom As Date, ByVal I1 As Decimal, ByVal I1L As Decimal, ByVal I1O As Decimal) As Date
        Try
            Dim DateFrom As Date = CurrentDateFrom


            Select Case Indicator
                ' None, and any indicator value not listed below, leaves the start date unchanged.
                Case GesFineBdd.BddMod.PGraphIndicator.None
                    'No Dynamic range
                Case GesFineBdd.BddMod.PGraphIndicator.EMA, GesFineBdd.BddMod.PGraphIndicator.SMA
                    ' The lookback is the largest of the three inputs in business days.
                    ' Convert.ToInt32 rounds half to even. For example, 20, 50 and 10 give 50, and
                    ' Ceiling(50 * 7 / 5) = 70 calendar days back.
                    Dim iValue As Integer = Convert.ToInt32(I1)
                    If Convert.ToInt32(I1L) > iValue Then iValue = Convert.ToInt32(I1L)
                    If Convert.ToInt32(I1O) > iValue Then iValue = Convert.ToInt32(I1O)

                    'Convert the number of business days to calendar days. Not accurate
                    DateFrom = CurrentDateFrom.AddDays(-Math.Ceiling(iValue * 7 / 5))
                ' Only I1 counts here, and it is not rounded first. I1 = 20 gives 28 days back,
                ' and 2.5 gives Ceiling(3.5) = 4.
                Case GesFineBdd.BddMod.PGraphIndicator.BollingerBand
                    DateFrom = CurrentDateFrom.AddDays(-Math.Ceiling((I1) * 7 / 5))
            End Select

            ' Return value is the input date itself when no branch changed it.
            UpdateDateRange_Ind = DateFrom
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Zg_PMain", MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On error the caller gets the unmodified input date, so this slot adds no lookback.
            UpdateDateRange_Ind = CurrentDateFrom
        End Try
    End Function

    ''' <summary>
    ''' Compute the date range of the graphic indicator
    ''' </summary>
    ''' <param name="Other">Type of graphic indicator</param>
    ''' <param name="CurrentDateFrom">Initial date from</param>
    ''' <param name="I1">In1</param>
    ''' <param name="I2">In2</param>
    ''' <param name="I3">In3</param>
    ''' <returns>The newly date range</returns>
    ''' <remarks></remarks>
    Private Function UpdateDateRange_Other(ByVal Other As GesFineBdd.BddMod.PGraphOther, ByVal CurrentDateFrom As Date, ByVal I1 As Decimal, ByVal I2 As Decimal, ByVal I3 As Decimal) As Date
        Try
            Dim DateFrom As Date = CurrentDateFrom

            Select Case Other
                Case GesFineBdd.BddMod.PGraphOther.None
                ' PP always uses a fixed seven-day lookback regardless of the inputs.
                Case GesFineBdd.BddMod.PGraphOther.PP
                    DateFrom = CurrentDateFrom.AddDays(-7) 'Set 1 week by default for previous day comparaison
                Case GesFineBdd.BddMod.PGraphOther.PE
                    ' PE reads its period from I2, truncated before scaling: 14.9 becomes 14, then
                    ' 19.6, rounded up to 20 days back.
                    DateFrom = CurrentDateFrom.AddDays(-Math.Ceiling(Math.Truncate(I2) * 7 / 5))
                Case GesFineBdd.BddMod.PGraphOther.SP, GesFineBdd.BddMod.PGraphOther.ST, GesFineBdd.BddMod.PGraphOther.TM, GesFineBdd.BddMod.PGraphOther.Div
                    ' These four types take their period from I1: 10 gives Ceiling(14) = 14 days
                    ' back, and 3 gives Ceiling(4.2) = 5.
                    DateFrom = CurrentDateFrom.AddDays(-Math.Ceiling(Math.Truncate(I1) * 7 / 5))
            End Select

            UpdateDateRange_Other = DateFrom
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Zg_PMain", MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On error the caller gets the unmodified input date, so this slot adds no lookback.
            UpdateDateRange_Other = CurrentDateFrom
        End Try

    End Function
#End Region

End Class
