' Rebuilds the security price chart: it drops the old price pane, draws the rows of the price
' table that fall inside the chosen date window, then builds the transaction and alert marker data
' that goes with the chart. The selection in CmbCouleur1 decides whether prices are drawn as a
' line, OHLC bars or candlesticks. Every price row is also collected into the parallel arrays
' arDate and arPrecedentPrice, in ascending date order, and these arrays are reused for several
' things. They map transaction and alert dates to chart positions. They are also passed to the
' indicator routine as the full price history. The transaction and alert dictionaries, the price
' range, and the first and last prices are stored in a GraphTag on the graph control's Tag before
' the axes are laid out.
Imports System.Globalization
Imports GesFineBdd
Imports GesFineClass
Imports ZedGraph

Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the price pane of oForm from the named DataSet tables. The x1..x2 window comes from
    ''' TxtDate1 and TxtDate2 and limits which points are plotted. Transactions and alerts are only
    ''' kept when they touch that window. If no price falls inside the window, the new pane is
    ''' purged instead of being laid out. Any exception, for example a duplicate key in a dictionary
    ''' or a bad cast, ends the whole refresh and shows the message and stack trace.
    ''' </summary>
    Private Sub RefreshGraph(ByVal oForm As F_SGraph, ByVal oSecurity As BddMod.SecurityStock, ByVal stTablePrice As String, ByVal stTableTS As String, ByVal stTableSplit As String, ByVal stTableAlert As String, ByVal stTableOther As String, ByVal bMultiLine As Boolean, ByVal bForwardStep As Boolean)
        Try
            'Remove previous graphPane
            Dim oPane As GraphPane = Nothing
            ' Only the first pane tagged as the price pane is removed. Exit For is required
            ' because removing an item from the list while enumerating it would make the next step
            ' of the For Each fail.
            For Each oPane In oForm.graphique.MasterPane.PaneList
                If CInt(oPane.Tag) = BddMod.PGraphPrice.PGraphPriceStock Then
                    oForm.graphique.MasterPane.PaneList.Remove(oPane)
                    Exit For
                End If
            Next

            'Create Pane for Security Price
            Dim ZgPane As New GraphPane
            ZgPane.Tag = BddMod.PGraphPrice.PGraphPriceStock
            ' Inserting at index 0 keeps the price pane first in the MasterPane, above any other
            ' panes already in the list.
            oForm.graphique.MasterPane.PaneList.Insert(0, ZgPane)

            ' Only the date part is kept, so the comparisons below treat x1 and x2 as whole days.
            Dim x1 As Date = oForm.TxtDate1.Value.Date
            Dim x2 As Date = oForm.TxtDate2.Value.Date

            ' The values start at the opposite extremes so that the first plotted value replaces
            ' both. They are only left unchanged when nothing is plotted, and then the layout code
            ' below is skipped.
            Dim y1 As Double = Double.MaxValue
            Dim y2 As Double = Double.MinValue


            Dim PointList_Stock As New StockPointList

            ' Both arrays grow by one slot for every price row, whether or not the row is inside
            ' the window. They hold the full sorted history, and an index in one array matches the
            ' same index in the other.
            Dim arDate() As Date = Nothing
            Dim arPrecedentPrice() As Double = Nothing
            Dim iIndexEvol As Integer = -1
            ' Any value other than Market, Bar or Candle adds no points, which leads to the purge
            ' branch at the end.
            Select Case CInt(oForm.CmbCouleur1.SelectedValue)
                '---------------------------------------------------------------------------------------------------------
                'Market 0 = Line price | 2 = Bar price | 1 = Candle price 
                '---------------------------------------------------------------------------------------------------------
                Case BddMod.StockPriceGraph.Market
                    ' The empty filter selects every row, and the sort makes the dates ascending.
                    ' That ascending order is what the binary search and the index loops further
                    ' down depend on.
                    For Each DR As DataRow In BddMod.oDataSetMain.Tables(stTablePrice).Select(String.Empty, "dDate ASC")
                        ' Only rows with x1 <= date <= x2 become chart points. Rows outside the
                        ' window still reach the array appends below.
                        If CDate(DR(BddMod.DataStockPricePeriod.ci_DateQuote)) >= x1 Then
                            If CDate(DR(BddMod.DataStockPricePeriod.ci_DateQuote)) <= x2 Then
                                Dim point As New PointPair
                                point.X = CDate(DR(BddMod.DataStockPricePeriod.ci_DateQuote)).ToOADate
                                point.Y = CDbl(DR(BddMod.DataStockPricePeriod.ci_Price)) 'Value of price at Date 

                                PointList_Stock.Add(point)
                                If point.Y < y1 Then y1 = point.Y
                                If point.Y > y2 Then y2 = point.Y
                            End If
                        End If

                        ' The append runs for every row. This keeps arDate(k) and
                        ' arPrecedentPrice(k) describing the same row.
                        iIndexEvol += 1
                        ReDim Preserve arDate(iIndexEvol)
                        arDate(iIndexEvol) = CDate(DR(BddMod.DataStockPricePeriod.ci_DateQuote))
                        ReDim Preserve arPrecedentPrice(iIndexEvol)
                        arPrecedentPrice(iIndexEvol) = CDbl(DR(BddMod.DataStockPricePeriod.ci_Price))
                    Next

                    Dim MyCurve As LineItem = ZgPane.AddCurve(BddMod.oRM.GetString("psmoney1"), PointList_Stock, GesFineColor.ColorGraphLineValue, SymbolType.None)
                    MyCurve.Line.Width = 1.0F
                    ' With ForwardStep, the price is held flat until the next quote, instead of
                    ' being joined to it by a sloping line.
                    If bForwardStep = True Then
                        MyCurve.Line.StepType = StepType.ForwardStep
                    Else
                        MyCurve.Line.StepType = StepType.NonStep
                    End If

                    '----------------------------------------------------------------------------------------------
                    '2 = Bar and 1 = Candle
                    '----------------------------------------------------------------------------------------------
                Case BddMod.StockPriceGraph.Bar, BddMod.StockPriceGraph.Candle
                    For Each DR As DataRow In BddMod.oDataSetMain.Tables(stTablePrice).Select(String.Empty, "dDate ASC")
                        If CDate(DR(BddMod.DataStockPricePeriod.ci_DateQuote)) >= x1 Then
                            If CDate(DR(BddMod.DataStockPricePeriod.ci_DateQuote)) <= x2 Then
                                Dim point As New StockPt
                                point.Date = CDate(DR(BddMod.DataStockPricePeriod.ci_DateQuote)).ToOADate
                                point.Close = CDbl(DR(BddMod.DataStockPricePeriod.ci_Price))
                                ' When a high, low or open value is missing, the close is used
                                ' instead. For a row holding only a close price, the bar or candle
                                ' shrinks to a single level.
                                If Not DR(BddMod.DataStockPricePeriod.ci_PriceHigh) Is DBNull.Value Then
                                    point.High = CDbl(DR(BddMod.DataStockPricePeriod.ci_PriceHigh))
                                Else
                                    point.High = CDbl(DR(BddMod.DataStockPricePeriod.ci_Price))
                                End If

                                If Not DR(BddMod.DataStockPricePeriod.ci_PriceLow) Is DBNull.Value Then
                                    point.Low = CDbl(DR(BddMod.DataStockPricePeriod.ci_PriceLow))
                                Else
                                    point.Low = CDbl(DR(BddMod.DataStockPricePeriod.ci_Price))
                                End If

                                If Not DR(BddMod.DataStockPricePeriod.ci_PriceOpen) Is DBNull.Value Then
                                    point.Open = CDbl(DR(BddMod.DataStockPricePeriod.ci_PriceOpen))
                                Else
                                    point.Open = CDbl(DR(BddMod.DataStockPricePeriod.ci_Price))
                                End If

                                PointList_Stock.Add(point)

                                ' The vertical range follows closing prices only. Highs and lows
                                ' outside that range are not included in y1 and y2.
                                If point.Close < y1 Then y1 = point.Close
                                If point.Close > y2 Then y2 = point.Close
                            End If
                        End If

                        iIndexEvol += 1
                        ReDim Preserve arDate(iIndexEvol)
                        arDate(iIndexEvol) = CDate(DR(BddMod.DataStockPricePeriod.ci_DateQuote))
                        ReDim Preserve arPrecedentPrice(iIndexEvol)
                        arPrecedentPrice(iIndexEvol) = CDbl(DR(BddMod.DataStockPricePeriod.ci_Price))
                    Next

                    ' Both Bar and Candle share the point-building loop above. Only the item type
                    ' added to the pane differs.
                    If CInt(oForm.CmbCouleur1.SelectedValue) = BddMod.StockPriceGraph.Candle Then
                        Dim MyCurveCandle As JapaneseCandleStickItem
                        MyCurveCandle = ZgPane.AddJapaneseCandleStick(BddMod.oRM.GetString("psmoney1"), PointList_Stock)
                        MyCurveCandle.Stick.IsAutoSize = True
                        ' Candle bodies use the debit colour when the price falls and the credit
                        ' colour when it rises.
                        MyCurveCandle.Stick.FallingFill.Color = GesFineColor.ColorGraphBarDebit1
                        MyCurveCandle.Stick.RisingFill.Color = GesFineColor.ColorGraphBarCredit1
                    Else
                        Dim MyCurveBar As OHLCBarItem
                        MyCurveBar = ZgPane.AddOHLCBar(BddMod.oRM.GetString("psmoney1"), PointList_Stock, GesFineColor.ColorGraphLineValue)
                    End If
            End Select

            ' A non-zero point count also means arDate is not empty, which the index loops below
            ' rely on.
            If PointList_Stock.Count > 0 Then
                Dim iIndexStartEndDate As Integer = 0
                ' Counts the leading history dates that lie before x1. Example: for arDate 1, 2, 5
                ' and 6 Jan with x1 = 3 Jan, the loop gives 2 and stops at 5 Jan. If every date is
                ' before x1, no point would exist, so that case never reaches this code.
                For jj = 0 To arDate.Length - 1
                    If arDate(jj) >= x1 Then Exit For
                    iIndexStartEndDate = jj + 1
                Next

                '------------------------------------------------------------------------------------------------------------------------------------
                'TS
                '------------------------------------------------------------------------------------------------------------------------------------

                Dim dcListTS As New Dictionary(Of Integer, Object)
                Dim oListTS As New BddMod.GraphTS
                ' Each transaction row becomes one GraphTS entry keyed by its transaction id. The
                ' entry holds the transaction's date, counts, price, chart position and tooltip
                ' text.
                For Each DR As DataRow In BddMod.oDataSetMain.Tables(stTableTS).Rows
                    Dim Timedtransac = CDate(DR(BddMod.TableTS.ci_TSTimeTransac)).Date '#### Convert date and time to date only bdatetime is datetime of transaction
                    If Timedtransac >= x1 Then
                        ' endDateTS <= x2 + 1 day is the same test as Timedtransac <= x2, because
                        ' Timedtransac has no time part.
                        Dim endDateTS = Timedtransac.Date.AddDays(1)
                        If endDateTS <= x2.AddDays(1) Then
                            Dim oTSStatus As BddMod.TSStatus = DR(BddMod.TableTS.ci_TSStatus)
                            oListTS = New BddMod.GraphTS

                            oListTS.iIdTSO = DR(BddMod.TableTS.ci_TSTransacId)
                            oListTS.oTSStatus = oTSStatus
                            oListTS.oTSKind = DR(BddMod.TableTS.ci_TSKind)
                            If Not DR(BddMod.TableTS.ci_TSCountOutstanding) Is DBNull.Value Then oListTS.dcNb = CDec(DR(BddMod.TableTS.ci_TSCountOutstanding))
                            oListTS.dcNbCumul = CDec(DR(BddMod.TableTS.ci_TSCountOutstandingCumul))
                            oListTS.dcNbCumulPrevious = CDec(DR(BddMod.TableTS.ci_TSCountOutstandingCumulPrevious))
                            oListTS.dDate = Timedtransac

                            ' No price is read from the row for these statuses. Costs has an empty
                            ' branch, so it is left out in the same way. Further down,
                            ' Redenomination, Costs and Dividend_Cash take the price from the
                            ' chart instead.
                            Select Case oTSStatus
                                Case BddMod.TSStatus.Redenomination, BddMod.TSStatus.Dividend_Cash
                                    'Do nothing
                                Case BddMod.TSStatus.Costs
                                Case Else
                                    oListTS.dcPrice = CDec(DR(BddMod.TableTS.ci_TSPrice))
                            End Select

                            ' The value stays 0 unless a single split or merger row is matched
                            ' below.
                            oListTS.dcPerfo = 0

                            ' Array.BinarySearch returns the index when the date matches exactly.
                            ' Otherwise it returns the bitwise complement of the insertion point,
                            ' and Abs minus 2 turns that into the index of the last earlier date.
                            ' Example: for arDate 1, 2, 5 and 6 Jan and a transaction on 3 Jan,
                            ' the insertion point is 2, the result is -3, and 3 - 2 = 1 gives 2
                            ' Jan.
                            Dim i As Integer = Array.BinarySearch(Of Date)(arDate, oListTS.dDate)
                            If i < 0 Then
                                i = System.Math.Abs(i) - 2
                            End If
                            ' Converts the history index into a 1-based position among the plotted
                            ' points. Example: with iIndexStartEndDate = 2, a transaction on 5 Jan
                            ' (index 2) gets 2 - 1 = 1, which is the first visible point. A
                            ' transaction between quotes that falls before the first visible quote
                            ' gets 0 or less.
                            oListTS.iIndexX = i - (iIndexStartEndDate - 1)

                            Dim stPerfo As String = String.Empty
                            ' For splits and mergers, a DataTable filter expression is built from
                            ' column names, the transaction date, the outstanding count and a
                            ' complement text. Every number is written with the invariant culture,
                            ' so the decimal separator does not depend on the user's locale.
                            If oTSStatus = BddMod.TSStatus.Split OrElse oTSStatus = BddMod.TSStatus.Merger Then
                                Dim stColNbSplitMerger As String
                                Dim stColSort As String
                                Dim stIntComplemnt As String
                                Select Case oTSStatus
                                    Case BddMod.TSStatus.Split
                                        stColNbSplitMerger = BDDsqlite.QuoteSymbol & BDDsqlite.ctNbSplitH & BDDsqlite.QuoteSymbol
                                        stColSort = BDDsqlite.QuoteSymbol & BDDsqlite.ctNbSplitB & BDDsqlite.QuoteSymbol
                                        ' For a split, the complement value is Amount +
                                        ' CountOutstanding multiplied by the row's ciNbSplitB
                                        ' value. Example: an amount of 5, 100 outstanding and a
                                        ' value of 2 gives 205.
                                        stIntComplemnt = BDDsqlite.QuoteSymbol & BddMod.oRM.GetString("psmoney98") & (CDec(DR(BddMod.TableTS.ci_TSAmount)) + CDec(DR(BddMod.TableTS.ci_TSCountOutstanding)) * CDec(DR(BDDsqlite.ciNbSplitB))).ToString(CultureInfo.InvariantCulture) & " "
                                    Case BddMod.TSStatus.Merger
                                        ' For a merger, a negative cumulative count, current or
                                        ' previous, makes the filter sort on the migration-out
                                        ' column instead of ctNbSplitB.
                                        If oListTS.dcNbCumul < 0 OrElse oListTS.dcNbCumulPrevious < 0 Then
                                            stColNbSplitMerger = BDDsqlite.QuoteSymbol & BDDsqlite.ctNbSplitH & BDDsqlite.QuoteSymbol
                                            stColSort = BDDsqlite.QuoteSymbol & BDDsqlite.ctMigrationDateOut & BDDsqlite.QuoteSymbol
                                            stIntComplemnt = BDDsqlite.QuoteSymbol & BddMod.oRM.GetString("psmoney98") & CDec(DR(BddMod.TableTS.ci_TSAmount)).ToString(CultureInfo.InvariantCulture) & " "
                                        Else
                                            stColNbSplitMerger = BDDsqlite.QuoteSymbol & BDDsqlite.ctNbSplitH & BDDsqlite.QuoteSymbol
                                            stColSort = BDDsqlite.QuoteSymbol & BDDsqlite.ctNbSplitB & BDDsqlite.QuoteSymbol
                                            stIntComplemnt = BDDsqlite.QuoteSymbol & BddMod.oRM.GetString("psmoney98") & CDec(DR(BddMod.TableTS.ci_TSAmount)).ToString(CultureInfo.InvariantCulture) & " "
                                        End If
                                End Select

                                Dim arDRSplit() As DataRow = BddMod.oDataSetMain.Tables(stTableSplit).Select(stColNbSplitMerger & Asc(BddMod.TypeQuote.NODIV) & BddMod.FormatDate_DateToBdd(Timedtransac) & Asc(BddMod.TypeQuote.NODIV) & stColSort & CDec(DR(BddMod.TableTS.ci_TSCountOutstanding)).ToString(CultureInfo.InvariantCulture) & stIntComplemnt)
                                ' A result is only used when exactly one split row matches. With
                                ' no match or with several matches, dcPerfo stays 0 and stPerfo
                                ' stays empty, so the tooltip below ends with an empty line.
                                If Not arDRSplit Is Nothing AndAlso arDRSplit.Length = 1 Then
                                    oListTS.dcPerfo = CDec(arDRSplit(0).Item(BDDsqlite.ciOtherAjNewNbSplit)) + CDec(arDRSplit(0).Item(BDDsqlite.ciOtherAjOldNbSplit))
                                    stPerfo = BddMod.oRM.GetString("psmoney10971") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcPerfo, CInt(DR(BddMod.TableTS.ci_TSNbDecimalProfit)), CInt(DR(BddMod.TableTS.ci_TSNbDecimalCal)), True, False) & BddMod.SpaceEx(1) & oSecurity.stCurrency
                                End If
                            End If

                            ' The tooltip text depends on the status. For TSNumber transactions,
                            ' it also depends on whether either cumulative count is negative,
                            ' which swaps the title and price labels.
                            Select Case CInt(oTSStatus)
                                Case BddMod.TSStatus.Created, BddMod.TSStatus.Modified
                                    If oListTS.oTSKind = BddMod.TSKind.TSNumber Then
                                        If oListTS.dcNbCumul < 0 OrElse oListTS.dcNbCumulPrevious < 0 Then
                                            oListTS.stTooltip = BddMod.oRM.GetString("psmoney17654") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney10807") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcNb, oSecurity.iDecimalMaxSecurity) & Environment.NewLine & BddMod.oRM.GetString("psmoney1122") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcPrice, oSecurity.iDecimalMaxPrice, oSecurity.iDecimalDisplayPrice)
                                        Else
                                            oListTS.stTooltip = BddMod.oRM.GetString("psmoney10977") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney10807") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcNb, oSecurity.iDecimalMaxSecurity) & Environment.NewLine & BddMod.oRM.GetString("psmoney10968") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcPrice, oSecurity.iDecimalMaxPrice, oSecurity.iDecimalDisplayPrice)
                                        End If
                                    Else
                                        oListTS.stTooltip = BddMod.oRM.GetString("psmoney10977") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney10807") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcNb, oSecurity.iDecimalMaxSecurity) & Environment.NewLine & BddMod.oRM.GetString("psmoney11400") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcPrice, oSecurity.iDecimalMaxPrice, oSecurity.iDecimalDisplayPrice)
                                    End If
                                Case BddMod.TSStatus.Split, BddMod.TSStatus.Merger
                                    If oListTS.oTSKind = BddMod.TSKind.TSNumber Then
                                        If oListTS.dcNbCumul < 0 OrElse oListTS.dcNbCumulPrevious < 0 Then
                                            oListTS.stTooltip = BddMod.oRM.GetString("psmoney11561") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney10807") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcNb, oSecurity.iDecimalMaxSecurity) & Environment.NewLine & BddMod.oRM.GetString("psmoney10968") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcPrice, oSecurity.iDecimalMaxPrice, oSecurity.iDecimalDisplayPrice) & Environment.NewLine & stPerfo
                                        Else
                                            oListTS.stTooltip = BddMod.oRM.GetString("psmoney11431") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney10807") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcNb, oSecurity.iDecimalMaxSecurity) & Environment.NewLine & BddMod.oRM.GetString("psmoney1122") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcPrice, oSecurity.iDecimalMaxPrice, oSecurity.iDecimalDisplayPrice) & Environment.NewLine & stPerfo
                                        End If
                                    Else
                                        oListTS.stTooltip = BddMod.oRM.GetString("psmoney11431") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney10807") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcNb, oSecurity.iDecimalMaxSecurity) & Environment.NewLine & BddMod.oRM.GetString("psmoney1122") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcPrice, oSecurity.iDecimalMaxPrice, oSecurity.iDecimalDisplayPrice) & Environment.NewLine & stPerfo
                                    End If
                                Case BddMod.TSStatus.Redenomination
                                    ' The price is taken from the plotted point at iIndexX - 1,
                                    ' which is the quote on or before the transaction date. When
                                    ' iIndexX is 0 or less, dcPrice keeps its default.
                                    If oListTS.iIndexX > 0 Then oListTS.dcPrice = CDec(PointList_Stock(oListTS.iIndexX - 1).Y) '#### Retrieve for this Date Index of Price

                                    ' The middle line is the per-share value Amount /
                                    ' CountOutstanding, rounded to the digit count from
                                    ' NbDecimalDigitQuotient. A zero outstanding count raises a
                                    ' division exception, which ends in the Catch below.
                                    oListTS.stTooltip = String.Format(BddMod.oRM.GetString("psmoney10896"), oListTS.dDate.ToShortDateString) &
                                                        Environment.NewLine &
                                                        BddMod.oRM.GetString("psmoney8705") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcNb, oSecurity.iDecimalMaxSecurity) &
                                                        Environment.NewLine &
                                                        BddMod.oRM.GetString("psmoney11629") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(Math.Round(CDec(DR(BddMod.TableTS.ci_TSAmount)) / CDec(DR(BddMod.TableTS.ci_TSCountOutstanding)), BddMod.NbDecimalDigitQuotient(CDec(DR(BddMod.TableTS.ci_TSAmount)), CDec(DR(BddMod.TableTS.ci_TSCountOutstanding)), CInt(DR(BddMod.TableTS.ci_TSNbDecimalProfit)))), 15, 0) &
                                                        Environment.NewLine &
                                                        BddMod.oRM.GetString("psmoney10928") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(DR(BddMod.TableTS.ci_TSAmount)), CInt(DR(BddMod.TableTS.ci_TSNbDecimalProfit)), CInt(DR(BddMod.TableTS.ci_TSNbDecimalCal))) & BddMod.SpaceEx(1) & oSecurity.stCurrency
                                Case BddMod.TSStatus.Merger_Dividende_In_kind
                                    oListTS.stTooltip = BddMod.oRM.GetString("psmoney11039") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney10807") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcNb, oSecurity.iDecimalMaxSecurity) & Environment.NewLine & BddMod.oRM.GetString("psmoney11089") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(oListTS.dcPrice, oSecurity.iDecimalMaxPrice, oSecurity.iDecimalDisplayPrice)
                                Case BddMod.TSStatus.Costs
                                    If oListTS.iIndexX > 0 Then oListTS.dcPrice = CDec(PointList_Stock(oListTS.iIndexX - 1).Y) '#### Retrieve for this Date Index of Price

                                    oListTS.stTooltip = BddMod.oRM.GetString("psmoney11158") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney3078") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(DR(BddMod.TableTS.ci_TSAmount)), CInt(DR(BddMod.TableTS.ci_TSNbDecimalProfit)), CInt(DR(BddMod.TableTS.ci_TSNbDecimalCal)))
                                Case BddMod.TSStatus.Dividend_Cash
                                    If oListTS.iIndexX > 0 Then oListTS.dcPrice = CDec(PointList_Stock(oListTS.iIndexX - 1).Y) '#### Retrieve for this Date Index of Price

                                    oListTS.stTooltip = BddMod.oRM.GetString("psmoney11039") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & oListTS.dDate.ToShortDateString & Environment.NewLine & BddMod.oRM.GetString("psmoney10771") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("psmoney17") & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(DR(BddMod.TableTS.ci_TSAmount)), CInt(DR(BddMod.TableTS.ci_TSNbDecimalProfit)), CInt(DR(BddMod.TableTS.ci_TSNbDecimalCal)))
                            End Select

                            ' Every status except Redenomination, and every kind except TSCosts,
                            ' gets its price rescaled. The divisor is the split ratio from the
                            ' transaction date to today. This includes prices taken from the chart
                            ' for Dividend_Cash.
                            If Not oListTS.oTSStatus = BddMod.TSStatus.Redenomination AndAlso Not oListTS.oTSKind = BddMod.TSKind.TSCosts Then
                                '----------------------------------------------------------------------------------------------------------------
                                'For value option and warrant
                                '----------------------------------------------------------------------------------------------------------------
                                Dim dbSplitRatioDivision As Double = BddMod.Get_SplitRatioDivision(BddMod.oRM.GetString("psmoney8236"), oSecurity.iIdSecurity, oListTS.dDate, Date.Today)
                                ' A ratio of exactly 1 leaves the price untouched. Example: a
                                ' price of 100 with a ratio of 2 becomes 50, rounded to
                                ' iDecimalMaxPrice decimals.
                                If Not dbSplitRatioDivision = 1 Then
                                    oListTS.dcPrice = System.Math.Round(Convert.ToDouble(oListTS.dcPrice) / dbSplitRatioDivision, oSecurity.iDecimalMaxPrice)
                                End If
                            End If

                            ' A second row with the same transaction id throws here and aborts the
                            ' refresh.
                            dcListTS.Add(oListTS.iIdTSO, oListTS)
                        End If
                    End If
                Next

                '------------------------------------------------------------------------------------------------------------------------------------
                'Graph Alert
                '------------------------------------------------------------------------------------------------------------------------------------

                Dim dcListAlert As New Dictionary(Of Integer, Object)
                For Each DR As DataRow In BddMod.oDataSetMain.Tables(stTableAlert).Rows
                    ' An alert is kept when its period overlaps x1..x2. A missing start date or
                    ' stop date counts as open on that side.
                    If DR(BddMod.TableSAlert.ci_SADateBegin) Is DBNull.Value OrElse CDate(DR(BddMod.TableSAlert.ci_SADateBegin)) <= x2 Then
                        If DR(BddMod.TableSAlert.ci_SADateStopAlert) Is DBNull.Value OrElse CDate(DR(BddMod.TableSAlert.ci_SADateStopAlert)) >= x1 Then
                            '#### Begin Date
                            Dim dStart As Date
                            If Not DR(BddMod.TableSAlert.ci_SADateBegin) Is DBNull.Value Then
                                dStart = CDate(DR(BddMod.TableSAlert.ci_SADateBegin))
                            Else
                                dStart = x1
                            End If

                            '#### Retrieve Index of X1 (begin date) - Here date is date or number
                            Dim dbY1 As Double = 0
                            Dim iIndexDate2 As Integer = 0
                            ' Counts the visible dates (those >= x1) that come before dStart,
                            ' giving a 0-based position. Example: for visible dates 3, 5 and 6 Jan
                            ' and dStart = 5 Jan, the result is 1. If no date reaches dStart, dbY1
                            ' stays 0.
                            For jj = 0 To arDate.Length - 1
                                If arDate(jj) >= x1 Then
                                    If arDate(jj) >= dStart Then
                                        dbY1 = iIndexDate2
                                        Exit For
                                    End If
                                    iIndexDate2 += 1
                                End If
                            Next

                            '#### End Date
                            Dim dEnd As Date
                            If Not DR(BddMod.TableSAlert.ci_SADateStopAlert) Is DBNull.Value Then
                                dEnd = CDate(DR(BddMod.TableSAlert.ci_SADateStopAlert))
                            Else
                                dEnd = x2
                            End If

                            '#### Retrieve Index of X2 (end date) - Here date is date or number
                            Dim dbY2 As Double = 0
                            Dim iIndexDate1 As Integer = 0
                            iIndexDate2 = 0
                            ' Walks backwards through the dates. iIndexDate1 records how many
                            ' dates lie after x2, and iIndexDate2 counts the dates in the window
                            ' that lie after dEnd.
                            For jj = (arDate.Length - 1) To 0 Step -1
                                If arDate(jj) <= x2 Then
                                    If arDate(jj) <= dEnd Then
                                        ' Example: arDate 1, 2, 3, 5, 6 and 8 Jan, with x1 = 3 Jan
                                        ' (iIndexStartEndDate = 2), x2 = 6 Jan and dEnd = 5 Jan. 8
                                        ' Jan sets iIndexDate1 to 1, 6 Jan sets iIndexDate2 to 1,
                                        ' and at 5 Jan the result is 6 - 1 - 2 - 1 = 2. That is
                                        ' the 1-based position of 5 Jan among 3, 5 and 6 Jan.
                                        dbY2 = arDate.Length - iIndexDate2 - iIndexStartEndDate - iIndexDate1
                                        Exit For
                                    End If
                                    iIndexDate2 += 1
                                Else
                                    iIndexDate1 = arDate.Length - jj
                                End If
                            Next

                            '#### Y value / Alert
                            Dim dbY As Double
                            ' A Price alert uses its price as given. A Percent alert applies the
                            ' percentage to its starting price. Example: a start of 50 with 10
                            ' gives 50 * 1.1 = 55. Any other type leaves dbY at its default of 0.
                            Select Case CInt(DR(BddMod.TableSAlert.ci_SATypeY))
                                Case BddMod.TypeAlert.Price
                                    dbY = DR(BddMod.TableSAlert.ci_SAPrice)
                                Case BddMod.TypeAlert.Percent
                                    If Not DR(BddMod.TableSAlert.ci_SAPriceBegin) Is DBNull.Value Then
                                        dbY = CDbl(DR(BddMod.TableSAlert.ci_SAPriceBegin)) * (1 + (CDbl(DR(BddMod.TableSAlert.ci_SAPrice)) / 100))
                                    Else
                                        dbY = 0
                                    End If
                            End Select


                            Dim oListAlert As BddMod.GraphAlert
                            oListAlert.iIdSA = DR(BddMod.TableSAlert.ci_SAId)
                            oListAlert.oSASignal = CInt(DR(BddMod.TableSAlert.ci_SASignal))
                            oListAlert.dbX1 = dbY1
                            oListAlert.dbX2 = dbY2
                            oListAlert.dbY = dbY

                            ' Alerts with no positive level, such as a percent alert without a
                            ' starting price, are not stored. A duplicate alert id throws.
                            If Not dbY <= 0 Then dcListAlert.Add(oListAlert.iIdSA, oListAlert)
                        End If
                    End If
                Next

                '----------------------------------------------------------------------------------------------------------------
                'TAG graph
                '----------------------------------------------------------------------------------------------------------------
                Dim oGraphTag As New BddMod.GraphTag
                oGraphTag.oGraphType = BddMod.GraphType.Price
                oGraphTag.iID = oSecurity.iIdSecurity
                oGraphTag.dbMin = y1
                oGraphTag.dbMax = y2
                ' The begin and end values are only set when there are at least two points. With a
                ' single point, they keep their defaults.
                If PointList_Stock.Count > 1 Then
                    oGraphTag.dbBegin = PointList_Stock(0).Y
                    oGraphTag.dbEnd = PointList_Stock(PointList_Stock.Count - 1).Y
                End If
                oGraphTag.dicListTS = dcListTS
                oGraphTag.dicListAlert = dcListAlert

                ' Replaces any previous tag on the graph control, so it always describes the price
                ' pane just built.
                oForm.graphique.Tag = oGraphTag

                'Multiline 
                RefreshMultiLine(oForm.graphique, bMultiLine)

                ' Two independent indicator slots, CmbCouleur2 and CmbCouleur3, can each draw into
                ' the same pane. They receive the full history arrays, not just the visible
                ' window, together with their own three parameter values and colours.
                Dim currentIndicator As BddMod.PGraphIndicator = CType(oForm.CmbCouleur2.SelectedValue, BddMod.PGraphIndicator)
                If currentIndicator <> BddMod.PGraphIndicator.None Then
                    SecAff_GraphIndicator(ZgPane,
                                      currentIndicator,
                                      x1,
                                      x2,
                                      arDate,
                                      arPrecedentPrice,
                                      oForm.TxtVariable1.Value, oForm.TxtVariable2.Value, oForm.TxtVariable3.Value,
                                      oForm.TxtVariable1.ForeColor, oForm.TxtVariable2.ForeColor, oForm.TxtVariable3.ForeColor)
                End If

                currentIndicator = CType(oForm.CmbCouleur3.SelectedValue, BddMod.PGraphIndicator)
                If currentIndicator <> BddMod.PGraphIndicator.None Then
                    SecAff_GraphIndicator(ZgPane,
                                      currentIndicator,
                                      x1,
                                      x2,
                                      arDate,
                                      arPrecedentPrice,
                                      oForm.TxtVariable4.Value, oForm.TxtVariable5.Value, oForm.TxtVariable6.Value,
                                      oForm.TxtVariable4.ForeColor, oForm.TxtVariable5.ForeColor, oForm.TxtVariable6.ForeColor)
                End If

                '--------------------------------------------------------------------------------------------
                With ZgPane
                    .Legend.IsVisible = False
                    .Title.IsVisible = False
                    .Border.IsVisible = False
                    .Chart.Border.IsVisible = True
                    .Margin.Top = 8
                    .Margin.Left = 3
                    .Margin.Right = 3
                    .Margin.Bottom = 5
                    .IsFontsScaled = False

                    With .XAxis
                        ' DateAsOrdinal places the points by their order rather than by calendar
                        ' distance, so days with no quote leave no gap. This is also why positions
                        ' are counted as indexes above.
                        .Type = AxisType.DateAsOrdinal

                        .MinorTic.IsOpposite = False
                        .MinorTic.IsInside = False
                        .MinorTic.IsOutside = False

                        .Scale.FontSpec.IsBold = False
                        .Scale.FontSpec.Angle = 0
                        .Scale.IsPreventLabelOverlap = True

                        ' The axis is given about 2% of extra room on the right, with at least one
                        ' extra slot. Example: 10 points give Ceiling(9.18) = 10, which is not
                        ' above 10, so the max becomes 11. 200 points give Ceiling(202.98) = 203.
                        Dim dbMaxX_XDate As Integer = CInt(Math.Ceiling((PointList_Stock.Count - 1) * 1.02))
                        If dbMaxX_XDate <= PointList_Stock.Count Then
                            .Scale.Max = PointList_Stock.Count + 1
                        Else
                            .Scale.Max = dbMaxX_XDate
                        End If

                        .Scale.MinAuto = True
                    End With

                    With .YAxis
                        .MinorTic.IsOpposite = True 'Label left of graph but not left of line of graph
                        .MajorTic.IsOpposite = True '; don't cross graph
                        .Scale.FontSpec.IsBold = False

                        ' When the prices differ, 10% of the range is added above and 7% below.
                        ' Example: 90 to 110 gives 112 and 88.6. A flat series falls back to
                        ' automatic scaling so the axis never gets a zero range.
                        If Not y2 = y1 Then
                            .Scale.MaxAuto = False
                            .Scale.MinAuto = False
                            .Scale.Max = y2 + ((y2 - y1) * 0.1)
                            .Scale.Min = y1 - ((y2 - y1) * 0.07)
                        Else
                            .Scale.MaxAuto = True
                            .Scale.MinAuto = True
                        End If
                        .Scale.Mag = 0
                    End With

                    With .Y2Axis
                        .IsVisible = True
                        .MinorTic.IsOpposite = True '; dont' cross graph
                        .MajorTic.IsOpposite = True '; don't cross graph
                        .Scale.FontSpec.IsBold = False
                        .MajorGrid.IsVisible = True 'The grid are draw on this axis with the same show that price in left
                        .MajorGrid.DashOn = 1
                        .MajorGrid.DashOff = 1
                        ' The right axis copies the left scale so that its dashed grid lines match
                        ' the price labels on the left.
                        .Scale.Max = ZgPane.YAxis.Scale.Max
                        .Scale.Min = ZgPane.YAxis.Scale.Min
                        .Scale.Mag = 0
                    End With
                End With

                ' This call passes the graph control and the new pane, which selects the
                ' two-argument RefreshGraph.
                RefreshGraph(oForm.graphique, ZgPane)
            Else
                ' When no price fell inside the window, the pane inserted above stays in the list
                ' and is purged rather than laid out.
                BddMod.Graph_PurgeGraph(ZgPane)
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("psmoney16"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
