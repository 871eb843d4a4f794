' Builds the cumulative gain curve of one security in a portfolio and handles the option controls
' and right-click menu of that graph. CalculGrapheGainGlobal owns a temporary loop table in
' BddMod.oDataSetMain. It clears or creates the table, lets CalculGrapheGainValo append valuation
' rows to it, merges stored time-series rows into it by date, then turns it into running totals
' with matching date arrays and removes it. The option handlers save each control's state to the
' XML settings, mark the gain graph for update and call RefreshSecurityGain. The two checkboxes
' exclude each other, and the shared bGlobalInProgress flag stops their handlers from running
' again when one clears the other.
Imports System.Drawing.Printing

Imports GesFineClass.DynamicClass
Imports ZedGraph

Imports System.Text

Imports GesFineBdd
Imports GesFineToolGraph
Imports GesFineGlobalClass
Imports GesFineClass

Imports PluginUIInterface

''' <summary>
''' Class permetant de gérés les formes
''' </summary>
''' <remarks></remarks>
Partial Public Class F_SG

    Inherits System.Windows.Forms.Form

#Region "Calcul Graph / Rafraichissement interface Graphique"

    ''' <summary>
    ''' Fills the ByRef outputs: aXDates holds OLE Automation dates, aGainNAV the running gain at
    ''' each date, dGainMin/dGainMax their range and dGainDebut/dGainFin the first and last points.
    ''' dGainHisto comes from SecurityTSCalcul. TS_cbExtend picks the sources: index 0 uses both
    ''' valuation deltas and stored series, 1 only valuation deltas, 2 only stored series. Both
    ''' sources must write rows in ascending date order for the merge below to keep the table
    ''' sorted.
    ''' </summary>
    Private Sub CalculGrapheGainGlobal(ByVal refresh As BddMod.RefreshType, _
                                       ByVal idSecurity As Integer, ByVal idPortefeuille As Integer, ByVal xtbGetPriceFromSymbol As String, ByVal bSuppOldTS As Boolean, ByVal xtbSymbol As String, _
                                       ByVal sTSsubtitle As String, ByVal dtDateDebut As DateTime, ByVal dtDateFin As DateTime, _
                                       ByRef dGainMin As Double, ByRef dGainMax As Double, ByRef dGainDebut As Double, ByRef dGainFin As Double, _
                                       ByRef aXDates() As Double, ByRef aGainNAV() As Double, ByRef dGainHisto As Decimal)

        Dim nbtr As Integer 'Nombre de transations
        Dim y1 As Double
        Dim x As DateTime
        Dim x1 As Integer

        Dim sTSfield As String
        Dim sTSingroup As String
        Dim sTScollection As String
        Dim sDateDebut As String
        Dim sDateFin As String
        Dim sTKname As String
        Dim sSQL As String
        Dim dtDifferenceDate As TimeSpan
        Dim rEmpty As DataRow
        Dim nawSymbol As DataRow

        Dim dClose As Decimal
        Dim dGainPeriode As Decimal

        Dim xtbGainSelect As DataRow()
        Dim sSelection As String

        Dim iRow As Integer
        Dim xLoopwEnd As DataRow

        Try
            ' The table is removed at the end of this method, so it normally has to be created
            ' here with the PRDATE/PRCLOSE columns that every later step reads; if an earlier run
            ' left it behind, only its rows are cleared.
            If BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable) IsNot Nothing Then
                BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.Clear()
            Else
                BddMod.oDataSetMain.Tables.Add(SecurityGainConst.LoopTable)
                BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Columns.Add("PRDATE", GetType(DateTime))
                BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Columns.Add("PRCLOSE", GetType(Decimal))
            End If
            If TS_cbExtend.SelectedIndex = 0 OrElse TS_cbExtend.SelectedIndex = 1 Then
                ' bNouvelId True drops the prsicovamcode filter, and bSuppOldTS, passed as
                ' bNouveauSymbol, drops the sec1_idsecurity filter when True.
                CalculGrapheGainValo(True, Nothing, bSuppOldTS, xtbSymbol, SecurityGainConst.LoopTable, SecurityGainConst.Valo, SecurityGainConst.Valo_sTSTitle, dtDateDebut, dtDateFin, TS_cbExtend.SelectedIndex)
            End If

            If TS_cbExtend.SelectedIndex = 0 OrElse TS_cbExtend.SelectedIndex = 2 Then

                ' Dates are converted to the database literal format once, because the query uses
                ' them several times.
                sDateDebut = BddMod.FormatDate_DateToBdd(dtDateDebut)
                sDateFin = BddMod.FormatDate_DateToBdd(dtDateFin)


                ' The selected series field is read back as PRCLOSE, and its kind restricts which
                ' stored rows match; index 0 or any index above 4 falls to PR2.
                Select Case TS_cbList.SelectedIndex
                    Case 1
                        sTSfield = DataTableConst.FieldClose
                        sTKname = TimeSerieKind.Close
                    Case 2
                        sTSfield = DataTableConst.FieldCash
                        sTKname = TimeSerieKind.Cash
                    Case 3
                        sTSfield = DataTableConst.FieldPRCLOSESHARE
                        sTKname = TimeSerieKind.PRCLOSESHARE
                    Case 4
                        sTSfield = DataTableConst.FieldPR1Last
                        sTKname = TimeSerieKind.PR1
                    Case Else
                        sTSfield = DataTableConst.FieldPR2Last
                        sTKname = TimeSerieKind.PR2
                End Select

                sTScollection = DataTableConst.FieldPRClose
                ' A constant column that tags every returned row with the subtitle as its
                ' collection.
                sTSingroup = "'" & EscapeQuoted(sTSsubtitle) & "' AS " & DataTableConst.FieldCollection

                ' Keeps active rows of this portfolio, security and symbol, with status other than
                ' 10 and the chosen kind. A row qualifies if its start date falls inside the
                ' range, or if it spans the whole range; the last two branches differ only in the
                ' collection test. Ascending start-date order is required by the merge below.
                sSQL = "SELECT " & sTSfield & _
                       " AS PRCLOSE, " & DataTableConst.FieldDtstartstr & " AS PRDATE, " & sTScollection & _
                       ", " & sTSingroup & _
                       " FROM " & DataTableConst.DB_DATATABLE & " WHERE (" & DataTableConst.FieldSICOVAMTypeCode & " = " & idPortefeuille & _
                       ") AND (" & DataTableConst.FieldIdSecurity & " = " & idSecurity & _
                       ") AND (active = " & BddMod.Get_BoolToSQL(True) & _
                       ") AND (prsicovamcode = '" & EscapeQuoted(xtbSymbol) & _
                       "') AND (status <> " & 10 & _
                       ") AND (((" & DataTableConst.FieldDtstartstr & " >= " & sDateDebut & _
                       ") AND (" & DataTableConst.FieldDtstartstr & " <= " & sDateFin & _
                       ")) OR ((" & DataTableConst.FieldDtstartstr & " <= " & sDateDebut & _
                       ") AND (" & DataTableConst.FieldDtendstr & " >= " & sDateFin & _
                       ") AND (" & DataTableConst.FieldCollection & " = '" & EscapeQuoted(sTSsubtitle) & _
                       "')) OR ((" & DataTableConst.FieldDtstartstr & " <= " & sDateDebut & _
                       ") AND (" & DataTableConst.FieldDtendstr & " >= " & sDateFin & _
                       ") AND (" & DataTableConst.FieldCollection & " <> '" & EscapeQuoted(sTSsubtitle) & _
                       "'))) AND (" & DataTableConst.FieldKind & " = '" & sTKname & _
                       "') ORDER BY " & DataTableConst.FieldDtstartstr & " ASC"

                ' The result lands in Seek_Table inside the shared dataset; it is dropped again
                ' once merged.
                BddMod.LoadTableBddInTableDts(SecurityGainConst.Seek_Table, sSQL, _
                        BddMod.oConnection, BddMod.oDataSetMain, _
                        Nothing)

                If BddMod.oDataSetMain.Tables(SecurityGainConst.Seek_Table).Rows.Count > 0 Then

                    ' x is the date of the loop-table row under the pointer x1. It starts at year
                    ' 1 so that, on an empty table, every difference is positive and rows are
                    ' appended.
                    x = New Date(1, 1, 1)
                    If BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.Count > 0 Then
                        x = CDate(BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(0)(SecurityGainConst.DailyPrice_FieldPrDate))
                    End If

                    x1 = 0
                    dClose = 0
                    ' Two-pointer merge of date-sorted lists. Example: the loop table holds D1 and
                    ' D3 and a seek row is dated D2. The pointer moves to D3, the difference
                    ' becomes negative, and the row is inserted at index 1, before D3. A later row
                    ' dated D3 then finds a zero difference and is added to D3's value.
                    For Each nawSymbol In BddMod.oDataSetMain.Tables(SecurityGainConst.Seek_Table).Rows
                        If CDate(nawSymbol(SecurityGainConst.DailyPrice_FieldPrDate)) < dtDateDebut Then
                            ' Rows that started before the range (the spanning ones) are moved
                            ' onto the start date, so they merge there instead of falling outside
                            ' the curve.
                            nawSymbol(SecurityGainConst.DailyPrice_FieldPrDate) = dtDateDebut
                        End If
                        dtDifferenceDate = CDate(nawSymbol(SecurityGainConst.DailyPrice_FieldPrDate)) - x
                        ' Stops at the first loop row not earlier than the seek row, or at the
                        ' last row when every loop row is earlier.
                        Do While (dtDifferenceDate.Days > 0) AndAlso (x1 <= BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.Count - 1)
                            ' Compose un vecteur joint à la même date en faisant la somme des gains
                            x1 = x1 + 1
                            If x1 <= BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.Count - 1 Then
                                x = CDate(BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(x1)(SecurityGainConst.DailyPrice_FieldPrDate))
                                dtDifferenceDate = CDate(nawSymbol(SecurityGainConst.DailyPrice_FieldPrDate)) - x
                            Else
                                ' Past the end, the pointer goes back to the last row and the
                                ' difference stays positive, so the row is appended.
                                x1 = x1 - 1
                                Exit Do
                            End If
                        Loop

                        dClose = CDec(nawSymbol(SecurityGainConst.DailyPrice_FieldPrClose))

                        ' On peut avoir même date ou pas
                        If dtDifferenceDate.Days <> 0 Then
                            ' Date du nbtr on insert le previous au plus tôt
                            rEmpty = BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).NewRow
                            rEmpty(SecurityGainConst.DailyPrice_FieldPrDate) = CDate(nawSymbol(SecurityGainConst.DailyPrice_FieldPrDate))
                            rEmpty(SecurityGainConst.DailyPrice_FieldPrClose) = dClose
                            ' Positive means later than every remaining loop row, so the row goes
                            ' last. Negative means earlier than the row under the pointer, so
                            ' inserting at x1 keeps date order.
                            If dtDifferenceDate.Days > 0 Then
                                ' On ajoute la colonne a la fin du tableau
                                BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.Add(rEmpty)
                            Else
                                ' On insert la colonne a la position courante
                                BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.InsertAt(rEmpty, x1)
                            End If
                        Else
                            ' Meme date
                            BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(x1)(SecurityGainConst.DailyPrice_FieldPrClose) = _
                                dClose + CDec(BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(x1)(SecurityGainConst.DailyPrice_FieldPrClose))
                        End If
                        ' Steps past the row just written so the next seek row, which is not
                        ' earlier, is compared with the following date; at the end the pointer
                        ' stays on the last row.
                        x1 = x1 + 1
                        If x1 <= BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.Count - 1 Then
                            x = CDate(BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(x1)(SecurityGainConst.DailyPrice_FieldPrDate))
                        Else
                            x1 = x1 - 1
                        End If
                    Next
                End If
                If BddMod.oDataSetMain.Tables(SecurityGainConst.Seek_Table).Rows.Count <> 0 Then

                    If BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.Count > 0 Then
                        'Test permettant de savoir si la première ligne est à la date de début passée en paramètre
                        If CDate(BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(0)(SecurityGainConst.DailyPrice_FieldPrDate)) <> dtDateDebut Then
                            ' A zero row at the start date is put first when needed, so that row
                            ' 0, which later receives the period gain, is always at dtDateDebut.
                            xLoopwEnd = BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).NewRow

                            xLoopwEnd(SecurityGainConst.DailyPrice_FieldPrDate) = dtDateDebut
                            xLoopwEnd(SecurityGainConst.DailyPrice_FieldPrClose) = 0

                            BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.InsertAt(xLoopwEnd, 0)
                            BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).AcceptChanges()
                        End If
                    End If

                End If

                ' Dropped so the next load can recreate Seek_Table from a new query.
                BddMod.oDataSetMain.Tables.Remove(SecurityGainConst.Seek_Table)

            End If

            ' Counts rows from both sources, so the period gain and the today row below are
            ' handled whenever any data exists.
            nbtr = BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.Count
            y1 = 0
            If nbtr > 0 Then

                If chkComputeMissing.Checked Then

                    ' With chkComputeMissing, the generated series rows must also have
                    ' sec2_idsecurity and kind equal to 200.
                    sSelection = "prsicovamcode='" & EscapeQuoted(xtbGetPriceFromSymbol) & "' AND sec1_idsecurity='" & EscapeQuoted(xtbSymbol) & "' AND sec2_idsecurity='" & 200 & "' AND kind='" & 200 & "'"
                Else

                    sSelection = "prsicovamcode='" & EscapeQuoted(xtbGetPriceFromSymbol) & "' AND sec1_idsecurity='" & EscapeQuoted(xtbSymbol) & "'"
                End If
                ' Rows are passed in ascending date order.
                xtbGainSelect = BddMod.oDataSetMain.Tables(SecurityGainConst.TSGENPF).Select(sSelection, " date ASC")

                ' Share-based calculation is used whenever stored series take part (index 0 or 2).
                Dim bByShareNotBySecu As Boolean = False
                If TS_cbExtend.SelectedIndex = 0 OrElse TS_cbExtend.SelectedIndex = 2 Then
                    bByShareNotBySecu = True
                End If

                ' The two values read afterwards are dGainHisto, which goes back to the caller,
                ' and dGainPeriode, the gain used as the curve's starting level.
                BddMod.SecurityTSCalcul(xtbGainSelect, bByShareNotBySecu, "", dtDateDebut, _
                                   Nothing, Nothing, Nothing, dGainHisto, _
                                   dGainPeriode, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                ' If neither option is checked, the curve starts at zero instead of the period
                ' gain.
                If chkComputeMissing.Checked = False AndAlso chkMigrateLost.Checked = False Then
                    dGainPeriode = 0
                End If


                ' Replaces, not adds to, the value of the first row; with the zero row inserted
                ' above, the running sum starts from dGainPeriode.
                BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(0)(SecurityGainConst.DailyPrice_FieldPrClose) = dGainPeriode
            End If
            ' On doit avoir un nbtr devant la date de valo car apres chg cpt "date de paye" qui peut etre bcp plus tard que la vraie date du nbtr
            If nbtr > 0 Then
                'Ajout dune ligne le dernier jour qui sera le jour de la NAV
                If CDate(BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(nbtr - 1)(SecurityGainConst.DailyPrice_FieldPrDate)) < Date.Today Then
                    ' A zero row dated today carries the last total flat up to today. It is only
                    ' added when the last date is earlier, and nbtr grows so the loop below
                    ' includes it.
                    xLoopwEnd = BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).NewRow

                    xLoopwEnd(SecurityGainConst.DailyPrice_FieldPrDate) = Date.Today
                    xLoopwEnd(SecurityGainConst.DailyPrice_FieldPrClose) = 0

                    BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows.InsertAt(xLoopwEnd, nbtr)
                    BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).AcceptChanges()
                    nbtr = nbtr + 1


                End If

            End If
            ' The min and max start at the opposite extremes so the first point sets both; with no
            ' rows they stay at those extremes and the arrays are empty.
            dGainMin = Double.MaxValue
            dGainMax = Double.MinValue

            ReDim aXDates(nbtr - 1)
            ReDim aGainNAV(nbtr - 1)

            ' Running sum, rounded to A_NbDecimalMax decimals at every step. Example: PRCLOSE
            ' values 5, 0, 3, -2 give points 5, 5, 8, 6.
            For iRow = 0 To nbtr - 1
                y1 = Math.Round(y1 + CDbl(BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(iRow)(SecurityGainConst.DailyPrice_FieldPrClose)), SecurityGainSetting.A_NbDecimalMax)

                aGainNAV(iRow) = y1

                x = CDate(BddMod.oDataSetMain.Tables(SecurityGainConst.LoopTable).Rows(iRow)(SecurityGainConst.DailyPrice_FieldPrDate))
                ' Stored as an OLE Automation date, the double form that ZedGraph date axes plot.
                aXDates(iRow) = x.ToOADate

                If y1 < dGainMin Then
                    dGainMin = y1
                End If

                If y1 > dGainMax Then
                    dGainMax = y1
                End If

            Next

            ' With one point or none, dGainDebut and dGainFin keep the values the caller passed
            ' in.
            If aGainNAV.Length > 1 Then
                dGainDebut = aGainNAV(0)
                dGainFin = aGainNAV(aGainNAV.Length - 1)
            End If

            ' Removed so the next call starts from a fresh table.
            BddMod.oDataSetMain.Tables.Remove(SecurityGainConst.LoopTable)


        Catch ex As Exception
            ' Any failure ends the calculation with a dialog; outputs set before the error keep
            ' their values.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                      STR_PluginNameSecurityGain, Windows.Forms.MessageBoxButtons.OK, _
                      Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Reads delta rows from table sfieldsSelect and passes each one that is not a repeat to
    ''' SecurityTSGraph_DataTableOfDelta, which works on table stitre and lstGainSymbol. It then
    ''' sums stitre's DELTA values per PRDATE into rows of Newtable. The first row carries the total
    ''' of lstGainSymbol. In mode 2, every date gets a zero row instead of its sum.
    ''' </summary>
    Private Sub CalculGrapheGainValo(ByVal bNouvelId As Boolean, ByVal nouvelID As String, _
                                               ByVal bNouveauSymbol As Boolean, ByVal xtbSymbol As String, _
                                               ByVal Newtable As String, ByVal sfieldsSelect As String, ByVal stitre As String, _
                                               ByVal DateDebut As DateTime, ByVal Datefin As DateTime, ByVal modeCalculTypeGaine As Integer)

        Dim dtLastDelta As DateTime
        Dim dLastDelta As Decimal
        Dim iLastSec1 As Integer
        Dim iLastSec2 As Integer
        Dim lastKind As BddMod.TSKind

        Dim xtbDeltaSelect As DataRow()
        Dim lstGainSymbol As SortedList
        Dim sSelectSymbol As String
        Dim sSelectSecurity As String
        Dim dtDelta As DateTime
        Dim dTotalInit As Decimal
        Dim dDelta As Decimal
        Dim colDelta As DataColumn
        Dim rowResultValo As DataRow()
        Dim rowDelta As DataRow
        Dim iloop As Integer
        Dim bFirst As Boolean
        Dim dSomme As Decimal
        Dim dtCourante As DateTime
        Dim rowNew As DataRow
        Dim rowResult As DataRow

        Try
            lstGainSymbol = New SortedList()

            ' "1=1" matches every row when no prsicovamcode filter is wanted.
            sSelectSymbol = "1=1"
            If Not bNouvelId Then
                sSelectSymbol = "prsicovamcode='" & EscapeQuoted(nouvelID) & "'"
            End If

            sSelectSecurity = String.Empty
            If Not bNouveauSymbol Then
                sSelectSecurity = " AND sec1_idsecurity='" & EscapeQuoted(xtbSymbol) & "'"
            End If

            ' Sorting by security, then date, puts rows of one security next to each other, which
            ' the repeat check below depends on.
            xtbDeltaSelect = BddMod.oDataSetMain.Tables(sfieldsSelect).Select(sSelectSymbol & sSelectSecurity, "sec1_idsecurity ASC, date ASC")

            ' Skips the work when there is nothing to plot: a single row counts only if its close
            ' or cash is nonzero.
            If xtbDeltaSelect.Length > 1 OrElse (xtbDeltaSelect.Length = 1 AndAlso (CDec(xtbDeltaSelect(0)("close")) <> 0 OrElse CDec(xtbDeltaSelect(0)("cash")) <> 0)) Then

                ' Dropping and re-adding DELTA resets every row to 0 before new deltas are
                ' written. Remove by name throws if the column is missing, so stitre must already
                ' have one.
                BddMod.oDataSetMain.Tables(stitre).Columns.Remove("DELTA")
                colDelta = New DataColumn()
                With colDelta
                    .ColumnName = "DELTA"
                    .ReadOnly = False
                    .DataType = GetType(Decimal)
                    .AllowDBNull = False
                    .DefaultValue = 0
                End With
                BddMod.oDataSetMain.Tables(stitre).Columns.Add(colDelta)

                ' On ne traite pas deux fois le même delta consécutif
                For Each rowDelta In xtbDeltaSelect
                    ' A null quantity counts as a zero delta, and a null pay date as the default
                    ' date, so repeats can still be compared.
                    If rowDelta("quantity") Is DBNull.Value Then
                        dDelta = 0
                    Else
                        dDelta = CDec(rowDelta("quantity"))
                    End If

                    If rowDelta("paydate") Is DBNull.Value Then
                        dtDelta = Nothing
                    Else
                        dtDelta = CDate(rowDelta("paydate"))
                    End If

                    ' A row is skipped when it has the same sec1, sec2, kind and quantity as the
                    ' last processed row. For kind 3 the pay date must also match; for any other
                    ' kind it is ignored.
                    If CInt(rowDelta("sec1_idsecurity")) = iLastSec1 AndAlso CInt(rowDelta("sec2_idsecurity")) = iLastSec2 AndAlso CInt(lastKind) = CInt(rowDelta("kind")) Then
                        If dLastDelta = dDelta Then
                            If dtLastDelta = dtDelta OrElse CInt(rowDelta("kind")) <> 3 Then
                                Continue For
                            End If
                        End If
                    End If

                    ' The last-seen values change only for processed rows, so each row is compared
                    ' with the last row that was actually used.
                    iLastSec2 = CInt(rowDelta("sec2_idsecurity"))
                    iLastSec1 = CInt(rowDelta("sec1_idsecurity"))
                    lastKind = CType(CInt(rowDelta("kind")), BddMod.TSKind)
                    dLastDelta = dDelta
                    dtLastDelta = dtDelta

                    BddMod.SecurityTSGraph_DataTableOfDelta(rowDelta, sfieldsSelect, stitre, DateDebut, Datefin, lstGainSymbol, True)
                Next

                ' Total initial de tous les symboles
                dTotalInit = 0
                ' The initial total of all symbols is the first value of the curve.
                For iloop = 0 To lstGainSymbol.Count - 1
                    dTotalInit = dTotalInit + CDec(lstGainSymbol.GetByIndex(iloop))
                Next

                ' Only rows with a date take part, in ascending order, so equal dates are next to
                ' each other.
                rowResultValo = BddMod.oDataSetMain.Tables(stitre).Select("PRDATE IS NOT NULL", "PRDATE ASC")

                If rowResultValo.Length > 0 Then
                    dtCourante = CDate(rowResultValo(0)(SecurityGainConst.DailyPrice_FieldPrDate))
                    dSomme = 0
                    bFirst = True

                    ' Somme des deltas par date
                    For Each rowResult In rowResultValo
                        ' On the first row or a date change, the finished group is written out. On
                        ' the first row, the pending sum becomes dTotalInit. Example: total 100
                        ' and deltas D1:+5, D1:-2, D2:+4 give rows (D1,100), (D1,3), (D2,4).
                        If dtCourante <> CDate(rowResult(SecurityGainConst.DailyPrice_FieldPrDate)) OrElse bFirst Then
                            If bFirst AndAlso modeCalculTypeGaine <> 2 Then
                                dSomme = dTotalInit
                            End If
                            ' Dates whose deltas cancel to zero get no row, except in mode 2,
                            ' where every date gets a zero row.
                            If dSomme <> 0 OrElse modeCalculTypeGaine = 2 OrElse bFirst Then
                                rowNew = BddMod.oDataSetMain.Tables(Newtable).NewRow
                                rowNew(SecurityGainConst.DailyPrice_FieldPrDate) = dtCourante
                                rowNew(SecurityGainConst.DailyPrice_FieldPrClose) = dSomme
                                BddMod.oDataSetMain.Tables(Newtable).Rows.Add(rowNew)
                            End If
                            dSomme = 0
                            dtCourante = CDate(rowResult(SecurityGainConst.DailyPrice_FieldPrDate))
                            bFirst = False
                        End If

                        ' Mode 2 never adds deltas, so all its sums stay zero.
                        If modeCalculTypeGaine <> 2 Then
                            dSomme = dSomme + CDec(rowResult("DELTA"))
                        End If
                    Next

                    ' Derniere date
                    If dSomme <> 0 OrElse modeCalculTypeGaine = 2 Then
                        rowNew = BddMod.oDataSetMain.Tables(Newtable).NewRow
                        rowNew(SecurityGainConst.DailyPrice_FieldPrDate) = dtCourante
                        rowNew(SecurityGainConst.DailyPrice_FieldPrClose) = dSomme
                        BddMod.oDataSetMain.Tables(Newtable).Rows.Add(rowNew)
                    End If
                End If
            End If

        Catch ex As Exception
            ' An error leaves Newtable with the rows written so far.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                      STR_PluginNameSecurityGain, Windows.Forms.MessageBoxButtons.OK, _
                      Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Doubles single quotes for SQL and DataTable.Select string literals (l'action becomes
    ''' l''action); Nothing becomes an empty string so concatenation never fails.
    ''' </summary>
    Private Shared Function EscapeQuoted(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function


#End Region

#Region "Option Graph Gain"

    ''' <summary>
    ''' Saves the series index used by CalculGrapheGainGlobal and asks for a redraw. It does nothing
    ''' while bGlobalInProgress is set.
    ''' </summary>
    Private Sub cb_FieldPrice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If SecurityGainVariable.bGlobalInProgress = False Then
            BddMod.SetXml_KeyValue(SecurityGainConst.Xml_NAVModeFieldIndex, TS_cbList.SelectedIndex, STR_PluginNameSecurityGain)
            SecurityGainSetting.bNeedUpdateModGainGraph = True
            Me.RefreshSecurityGain(BddMod.RefreshType.Info)
        End If

    End Sub

    ''' <summary>
    ''' chkComputeMissing and chkMigrateLost are kept exclusive. When both end up checked, the other
    ''' option's setting is saved as False and that box is cleared.
    ''' </summary>
    Private Sub cb_byShare_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If SecurityGainVariable.bGlobalInProgress = False Then
                BddMod.SetXml_KeyValue(SecurityGainConst.Xml_NAVByShareWanted, chkComputeMissing.Checked, STR_PluginNameSecurityGain)
                If chkComputeMissing.Checked AndAlso chkMigrateLost.Checked Then
                    BddMod.SetXml_KeyValue(SecurityGainConst.Xml_NAVDistributeByNav, Not chkComputeMissing.Checked, STR_PluginNameSecurityGain)
                    ' The flag makes the other checkbox's handler skip its body while it is
                    ' cleared here, so it neither saves settings nor refreshes a second time.
                    SecurityGainVariable.bGlobalInProgress = True
                    chkMigrateLost.Checked = False
                    SecurityGainVariable.bGlobalInProgress = False

                End If

                SecurityGainSetting.bNeedUpdateModGainGraph = True
                Me.RefreshSecurityGain(BddMod.RefreshType.Info)

            End If
        Catch ex As Exception
            ' Reset on error so the option handlers are not left blocked.
            SecurityGainVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                      STR_PluginNameSecurityGain, Windows.Forms.MessageBoxButtons.OK, _
                      Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves focus as Tab does.
    ''' </summary>
    Private Sub cb_byshare_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Mirror of the chkComputeMissing handler: checking this box clears chkComputeMissing and
    ''' saves its setting as False.
    ''' </summary>
    Private Sub cb_bysecu_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If SecurityGainVariable.bGlobalInProgress = False Then
                BddMod.SetXml_KeyValue(SecurityGainConst.Xml_NAVDistributeByNav, chkMigrateLost.Checked, STR_PluginNameSecurityGain)
                If chkMigrateLost.Checked AndAlso chkComputeMissing.Checked Then
                    BddMod.SetXml_KeyValue(SecurityGainConst.Xml_NAVByShareWanted, Not chkMigrateLost.Checked, STR_PluginNameSecurityGain)
                    SecurityGainVariable.bGlobalInProgress = True
                    chkComputeMissing.Checked = False
                    SecurityGainVariable.bGlobalInProgress = False

                End If
                SecurityGainSetting.bNeedUpdateModGainGraph = True
                Me.RefreshSecurityGain(BddMod.RefreshType.Info)

            End If
        Catch ex As Exception
            ' Reset on error so the option handlers are not left blocked.
            SecurityGainVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                      STR_PluginNameSecurityGain, Windows.Forms.MessageBoxButtons.OK, _
                      Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub cb_bysecu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Saves chkForceMigration on its own, with no exclusivity, then redraws.
    ''' </summary>
    Private Sub cb_secdispo_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If SecurityGainVariable.bGlobalInProgress = False Then
                BddMod.SetXml_KeyValue(SecurityGainConst.Xml_NAVWithPliquidGiven, chkForceMigration.Checked, STR_PluginNameSecurityGain)
                SecurityGainSetting.bNeedUpdateModGainGraph = True
                Me.RefreshSecurityGain(BddMod.RefreshType.Info)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                      STR_PluginNameSecurityGain, Windows.Forms.MessageBoxButtons.OK, _
                      Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub cb_secdispo_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub

#End Region

#Region "Graph Option MouseRight"

    ''' <summary>
    ''' Graph_ContextMenu fills the standard entries first. Inserting at index 7 needs at least
    ''' seven items already there. The item named oGCollMergeTS is not added here, so it must come
    ''' from that call.
    ''' </summary>
    Private Sub _F_SecurityGain_ZedGraphSetting(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As ContextMenuStrip, _
    ByVal mousePt As Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        Try
            BddMod.Graph_ContextMenu(menuStrip, BddMod.oIcon.ImageList_graphmenu, SecurityGainConst.oGContextGroup)

            ' EN-tete du menu context du graph
            Dim it As ToolStripItem

            'ajout en première position
            Dim mnu1 As New ToolStripMenuItem()
            mnu1.Name = SecurityGainConst.oGCollPrice
            mnu1.Text = BddMod.oRM.GetString(GestSecurityGainMsg.oGCollPrice)
            mnu1.Image = BddMod.oIcon.ImageList_generic.Images(IconContantItemMenu.ToolStripItemEditName)
            ' The copy-data entry is inserted first, so it opens the menu.
            menuStrip.Items.Insert(0, mnu1)


            'ajout en huitième position
            Dim mnu2 As New ToolStripMenuItem()
            mnu2.Name = SecurityGainConst.oGSetting
            mnu2.Text = BddMod.oRM.GetString(GestSecurityGainMsg.oGSetting)
            mnu2.Image = BddMod.oIcon.ImageList_graphmenu.Images(IconContantItemMenu.ToolStripSetting)

            ' ajout d'un niveau de detail permettant de voir plus de texte
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, SecurityGainConst.Xml_Game, STR_PluginNameSecurityGain) Then
                mnu2.CheckState = CheckState.Checked
            Else
                mnu2.CheckState = CheckState.Unchecked
            End If

            menuStrip.Items.Insert(7, mnu2)

            ' Init son toolstripitem pour l'appeler dans les fonctions d'events click
            it = menuStrip.Items(SecurityGainConst.oGSetting)
            AddHandler it.Click, AddressOf Me.ItemPanelRefreshToTrue_Click

            it = menuStrip.Items(SecurityGainConst.oGCollMergeTS)
            AddHandler it.Click, AddressOf Me.ItemPanelBasePerfToTrue_Click

            it = menuStrip.Items(SecurityGainConst.oGCollPrice)
            AddHandler it.Click, AddressOf Me.CopyDataToClipboard_Click


        Catch ex As Exception
            ' A failure while building the menu is shown in a dialog, and the menu keeps the items
            ' added so far.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                      STR_PluginNameSecurityGain, Windows.Forms.MessageBoxButtons.OK, _
                      Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

#End Region


End Class
