' Computes four price oscillators (RSI, fast stochastic, rate of change and momentum) from the
' price rows of a table in oDataSetMain and draws each on its own ZedGraph pane. Each method reads
' every row of the named table into date and price arrays. Only rows dated from DateDeb to DateFin
' become plotted points, but the look-back window of each point may reach rows before DateDeb.
' Points are appended with ReDim Preserve while the indicator's min and max are tracked to set a Y
' scale padded by 2%. With fewer than two points the pane is purged, and any exception is shown in
' the oMsg dialog with its stack trace.
Imports System.Drawing.Drawing2D
Imports GesFineBdd
Imports ZedGraph

Partial Public Class F_SGraph
    Inherits Form

    ''' <summary>
    ''' Computes an RSI over the last iPeriode price changes for each displayed row. It draws the
    ''' result as three stacked curves so that the zones beyond Seuil and 100 - Seuil can be shaded;
    ''' for example, Seuil 30 gives threshold lines at 30 and 70.
    ''' </summary>
    Private Sub Rsi(ByVal TableName As String, ByVal DateDeb As Date, ByVal DateFin As Date, ByVal RsiGraphPane As GraphPane, ByVal Periode As Decimal, ByVal Seuil As Decimal)

        'Calcul de l'indicateur RSI (Relative Strenght Index)
        Try
            ' Per displayed point, the sum of the positive and the absolute negative price changes
            ' in the window. ReDim Preserve leaves each new element at 0, so the summing loop
            ' accumulates from zero.
            Dim Sum_U As Double()
            Dim Sum_D As Double()
            ' MaxSum starts at 0 and MinSum at Double.MaxValue, so the first RSI value sets both;
            ' 0 is a valid floor because the formula below never yields a negative RSI.
            Dim MaxSum As Double
            Dim MinSum As Double

            Dim LigneCtr As Integer
            Dim Debut As Integer
            Dim LigneFin As Integer
            Dim iSeuil As Integer
            Dim iPeriode As Integer
            Dim Ctr As Integer

            Dim RsiTab As Double()
            Dim Rmm As Double()

            ' Index of the last displayed point; it stays -1 when no row falls in the date range.
            Dim Position As Integer

            ' Curve base value, the amount below Seuil and the amount above 100 - Seuil. When
            ' stacked, these three add back up to the displayed shape; colDataResult holds the
            ' matching X values.
            Dim colValuesResult As Double()
            Dim colValuesResultInf As Double()
            Dim colValuesResultSup As Double()
            Dim colDataResult As Double()

            'Nombre d'enregistrement pour l'action gérée
            Dim colData As System.DateTime()
            ' Unlike the other oscillators, colValues here holds the change from the previous
            ' row's price, not the price itself.
            Dim colValues As Double()

            Dim ValeurRsi As Double

            ' With an empty table, ReDim to -1 gives empty arrays, the loop does not run, Position
            ' stays -1 and the pane is purged.
            LigneFin = oDataSetMain.Tables(TableName).Rows.Count
            ReDim colData(LigneFin - 1)
            ReDim colValues(LigneFin - 1)

            colDataResult = Nothing
            colValuesResult = Nothing
            colValuesResultInf = Nothing
            colValuesResultSup = Nothing
            RsiTab = Nothing
            Rmm = Nothing

            MinSum = Double.MaxValue
            MaxSum = 0

            ' Convert.ToInt32 on a Decimal rounds to the nearest integer with ties to even, so
            ' 14.5 becomes 14 and 15.5 becomes 16.
            iPeriode = System.Convert.ToInt32(Periode)
            iSeuil = System.Convert.ToInt32(Seuil)

            Position = -1

            For LigneCtr = 0 To LigneFin - 1

                'Pour chaque ligne, appel methode classe objet, transfert des valeurs dans les differentes colonnes
                colData(LigneCtr) = CDate(oDataSetMain.Tables(TableName).Rows(LigneCtr).Item(DataStockPricePeriod.ci_DateQuote))

                ' Row 0 has no earlier price, so its change stays 0 and adds nothing to either
                ' sum.
                If LigneCtr > 0 Then 'Sauf pour la 1ère ligne
                    colValues(LigneCtr) = CDbl(oDataSetMain.Tables(TableName).Rows(LigneCtr).Item(DataStockPricePeriod.ci_Price)) - CDbl(oDataSetMain.Tables(TableName).Rows(LigneCtr - 1).Item(DataStockPricePeriod.ci_Price))
                End If

                ' Rows outside the range are still read above, so a window that starts before
                ' DateDeb can use their changes.
                If colData(LigneCtr) >= DateDeb AndAlso colData(LigneCtr) <= DateFin Then

                    Position = Position + 1

                    ReDim Preserve Sum_U(Position)
                    ReDim Preserve Sum_D(Position)

                    'Calcul des sommes des hausses et des baisses sur la période
                    If LigneCtr - iPeriode + 1 < 0 Then
                        ' Clamping to row 0 shortens the window near the start of the table; for
                        ' example, with iPeriode 14 at row 5, only the six changes of rows 0 to 5
                        ' are summed.
                        Debut = 0
                    Else
                        Debut = LigneCtr - iPeriode + 1
                    End If

                    ' The window is inclusive: with iPeriode 14 at row 20, rows 7 to 20 are
                    ' summed. A zero change goes to Sum_D but adds 0.
                    For Ctr = Debut To LigneCtr
                        If colValues(Ctr) > 0 Then
                            Sum_U(Position) = Sum_U(Position) + colValues(Ctr)
                        Else
                            Sum_D(Position) = Sum_D(Position) + System.Math.Abs(colValues(Ctr))
                        End If
                    Next Ctr

                    ReDim Preserve colValuesResult(Position)
                    ReDim Preserve colValuesResultInf(Position)
                    ReDim Preserve colValuesResultSup(Position)

                    'Calcul du RSI
                    If Sum_D(Position) <> 0 Then
                        ' RS = Sum_U / Sum_D; for example, gains 6 and losses 2 give RS 3 and RSI
                        ' 100 - 100/4 = 75.
                        ValeurRsi = 100 - 100 / (1 + Sum_U(Position) / Sum_D(Position))
                    ElseIf Sum_U(Position) <> 0 Then
                        ' A window with only gains gives 100. One with no movement at all gives 0,
                        ' which avoids dividing by zero.
                        ValeurRsi = 100
                    Else
                        ValeurRsi = 0
                    End If

                    'Répartition de la valeur entre la courbe et les zones de survente / surachat
                    If ValeurRsi < iSeuil Then
                        colValuesResult(Position) = ValeurRsi
                        colValuesResultInf(Position) = iSeuil - ValeurRsi
                        colValuesResultSup(Position) = 0
                    ElseIf ValeurRsi > 100 - iSeuil Then
                        colValuesResult(Position) = 100 - iSeuil
                        colValuesResultInf(Position) = 0
                        colValuesResultSup(Position) = ValeurRsi - (100 - iSeuil)
                    Else
                        colValuesResult(Position) = ValeurRsi
                        colValuesResultInf(Position) = 0
                        colValuesResultSup(Position) = 0
                    End If

                    ReDim Preserve colDataResult(Position)
                    ' ToOADate turns the date into the Double that AddCurve takes as X. With the
                    ' DateAsOrdinal axis set below, points are spaced by index rather than by
                    ' calendar gaps.
                    colDataResult(Position) = colData(LigneCtr).ToOADate()

                    'Détermination des valeurs min et max de l'indicateur
                    If ValeurRsi < MinSum Then
                        MinSum = ValeurRsi
                    End If

                    If ValeurRsi > MaxSum Then
                        MaxSum = ValeurRsi
                    End If

                End If

            Next LigneCtr

            ' Widens the Y range so both threshold lines stay inside it; for example, Seuil 30
            ' with RSI between 40 and 65 gives a range of 30 to 70.
            If MinSum > iSeuil Then
                MinSum = iSeuil
            End If

            If MaxSum < 100 - iSeuil Then
                MaxSum = 100 - iSeuil
            End If

            ' At least two displayed points are needed to draw; Position 0 means only one point.
            If Position > 0 Then

                Dim RsiCurve As LineItem
                Dim RsiInfCurve As LineItem
                Dim RsiSupCurve As LineItem

                ' All three curves share colDataResult as X. Their order matters, because stacking
                ' adds each curve onto the ones added before it.
                RsiCurve = RsiGraphPane.AddCurve(My.Resources.STR_StockMarketIndicatorRSILibelle1, colDataResult, colValuesResult, GesFineColor.ColorGraphIndicatorMain, SymbolType.None)
                ' The oversold excess is filled in light blue on top of the base curve, and its
                ' line is drawn in white.
                RsiInfCurve = RsiGraphPane.AddCurve("", colDataResult, colValuesResultInf, Color.White, SymbolType.None)
                RsiSupCurve = RsiGraphPane.AddCurve("", colDataResult, colValuesResultSup, GesFineColor.ColorGraphIndicatorMain, SymbolType.None)

                RsiCurve.Line.IsAntiAlias = True

                RsiInfCurve.Line.Fill.Color = Color.LightSkyBlue
                RsiInfCurve.Line.Fill.Type = FillType.Solid
                RsiInfCurve.Line.IsAntiAlias = True

                RsiSupCurve.Line.Fill.Color = Color.LightSkyBlue
                RsiSupCurve.Line.Fill.Type = FillType.Solid
                RsiSupCurve.Line.IsAntiAlias = True

                With RsiGraphPane
                    'Courbes empilées
                    .LineType = LineType.Stack

                    .Legend.IsVisible = False
                    .Title.IsVisible = False

                    'Suppression des trait de Cadrage (haut et droit)
                    .Border.IsVisible = False
                    .Chart.Border.IsVisible = True

                    .Margin.Top = 0
                    .Margin.Left = 5
                    .Margin.Right = -5
                    .Margin.Bottom = 0

                    .IsFontsScaled = False

                    With .XAxis
                        .Type = AxisType.DateAsOrdinal

                        .MinorTic.IsOpposite = False
                        .MinorTic.IsInside = False
                        .MinorTic.IsOutside = False

                        .MajorTic.IsOutside = False

                        'Echelle non visible
                        .Scale.IsVisible = False

                        'Etendre l'axe jusqu'à la fin des dates pour ne pas masquer le dernier enregistrements
                        Dim iMaxNumberofvalue As Integer = Math.Ceiling((colDataResult.Length - 1) * 1.02)
                        ' Leaves room after the last point. For example, 10 points give Ceiling(9
                        ' × 1.02) = 10, which is at most 10, so Max is 11; 200 points give
                        ' Ceiling(199 × 1.02) = 203, so Max is 203.
                        If (iMaxNumberofvalue <= colDataResult.Length) Then
                            .Scale.Max = colDataResult.Length + 1
                        Else
                            .Scale.Max = iMaxNumberofvalue
                        End If

                        'Mise à l'échelle automatique
                        .Scale.MinAuto = True
                    End With

                    With .YAxis
                        .MinorTic.IsAllTics = False
                        .MajorTic.IsAllTics = False
                        .Scale.IsVisible = False

                        'Echelle non visible
                        .IsVisible = False

                        ' Adds 2% of the range on each side; for example, 30 to 70 becomes 29.2 to
                        ' 70.8.
                        .Scale.Min = MinSum - (MaxSum - MinSum) * 0.02
                        .Scale.Max = MaxSum + (MaxSum - MinSum) * 0.02
                        ' Mag 0 stops ZedGraph from scaling the axis values by a power of ten.
                        .Scale.Mag = 0
                    End With
                End With

                'Tracé du BandBorder
                Call GraphiqueLigneZero(RsiGraphPane)
                ' Draws the oversold and overbought lines at Seuil and 100 - Seuil.
                Call DrawThresholdLines(RsiGraphPane, iSeuil, 100 - iSeuil)

            Else
                'Pas de courbe à afficher ==> Suppression de tous les graphes
                Call Graph_PurgeGraph(RsiGraphPane)
            End If

        Catch ex As Exception
            ' The error is only displayed; the pane keeps whatever curves were added before the
            ' failure.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.STR_ButtonMSG, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Computes the fast stochastic %K over the last iPeriode prices, smooths it with IndicatorMME
    ''' over 3 points, then draws %D as an IndicatorMME of that smoothed series over PeriodeMoyenne.
    ''' Computation starts before DateDeb so the averages have earlier values to work from.
    ''' </summary>
    Private Sub Stochastique_Fast_Oscillator(ByVal TableName As String, ByVal DateDeb As Date, ByVal DateFin As Date, ByVal StochGraphPane As GraphPane, ByVal Periode As Decimal, ByVal Seuil As Decimal, ByVal PeriodeMoyenne As Decimal)
        'Calcul de l'indicateur de Stochastic Fast Oscillator
        Try
            ' Window high and low, reset for each computed row; stochMin and stochMax track the Y
            ' range.
            Dim MaxMaxPrice As Double
            Dim MinMinPrice As Double
            Dim stochMax As Double
            Dim stochMin As Double

            Dim LigneCtr As Integer
            Dim Debut As Integer
            Dim LigneFin As Integer
            Dim iSeuil As Integer
            Dim iPeriode As Integer
            Dim Ctri As Integer

            Dim Dmm As Double()
            Dim Kmm As Double()

            Dim Position As Integer
            ' Counts only the points dated on or after DateDeb; Position also counts the earlier
            ' warm-up points.
            Dim PositionAffiche As Integer

            Dim Stoch As Double()
            Dim StochDate As System.DateTime()

            'Nombre d'enregistrement pour l'action gérée
            Dim colData As System.DateTime()
            ' Here colValues holds raw prices, since %K compares the current price with the
            ' window's high and low.
            Dim colValues As Double()

            LigneFin = oDataSetMain.Tables(TableName).Rows.Count
            ReDim colData(LigneFin - 1)
            ReDim colValues(LigneFin - 1)

            StochDate = Nothing
            Stoch = Nothing
            Dmm = Nothing
            Kmm = Nothing

            stochMin = Double.MaxValue
            stochMax = 0

            iPeriode = System.Convert.ToInt32(Periode)

            'Début du calcul avant la période affichée pour disposer des valeurs nécessaires
            Dim DateDebCalcul As System.DateTime = Nothing
            ' Moves the start back by Ceiling(1.4 × iPeriode) calendar days; for example, iPeriode
            ' 14 gives 20 days before DateDeb.
            DateDebCalcul = DateDeb.AddDays(-System.Math.Ceiling(1.4 * iPeriode))

            Position = -1
            PositionAffiche = -1

            For LigneCtr = 0 To LigneFin - 1

                'Pour chaque ligne, appel methode classe objet, transfert des valeurs dans les differentes colonnes
                colData(LigneCtr) = CDate(oDataSetMain.Tables(TableName).Rows(LigneCtr).Item(DataStockPricePeriod.ci_DateQuote))
                colValues(LigneCtr) = CDbl(oDataSetMain.Tables(TableName).Rows(LigneCtr).Item(DataStockPricePeriod.ci_Price))

                ' Every row from DateDebCalcul to DateFin gets a %K value in Stoch, including the
                ' warm-up rows before DateDeb.
                If colData(LigneCtr) >= DateDebCalcul AndAlso colData(LigneCtr) <= DateFin Then

                    Position = Position + 1

                    If colData(LigneCtr) >= DateDeb Then
                        PositionAffiche = PositionAffiche + 1
                    End If

                    'Calcul du Fast Stochastic Oscillator
                    'Formule (Fast)
                    '%K = ((Price(end)-Price(low 14 j))/(Price(high 14 j)-Price(low 14 j))*100
                    '%D = SMA(%K, 3)

                    'Récupération des N price (ici Close-price)
                    MaxMaxPrice = 0
                    ' Window extremes start at 0 and Double.MaxValue, so the first price in the
                    ' window replaces the minimum.
                    MinMinPrice = Double.MaxValue

                    If LigneCtr - iPeriode + 1 < 0 Then
                        Debut = 0
                    Else
                        Debut = LigneCtr - iPeriode + 1
                    End If

                    ' The window covers iPeriode rows ending at the current row, clamped to row 0
                    ' like the RSI window.
                    For Ctri = Debut To LigneCtr
                        If colValues(Ctri) < MinMinPrice Then
                            MinMinPrice = colValues(Ctri)
                        End If

                        If colValues(Ctri) > MaxMaxPrice Then
                            MaxMaxPrice = colValues(Ctri)
                        End If
                    Next

                    ReDim Preserve Stoch(Position)

                    If MaxMaxPrice <> MinMinPrice Then
                        ' For example, price 105 with low 100 and high 110 gives 100 × 5 / 10 =
                        ' 50.
                        Stoch(Position) = 100 * (colValues(LigneCtr) - MinMinPrice) / (MaxMaxPrice - MinMinPrice)
                    Else
                        ' A flat window, where high equals low, gives 0 instead of dividing by
                        ' zero.
                        Stoch(Position) = 0
                    End If

                    ReDim Preserve StochDate(Position)
                    ' StochDate keeps DateTime values because IndicatorMME takes the dates in that
                    ' form, unlike AddCurve, which uses OADate doubles.
                    StochDate(Position) = colData(LigneCtr)

                    'Détermination des valeurs min et max de l'indicateur Stochastic
                    If Stoch(Position) < stochMin Then
                        stochMin = Stoch(Position)
                    End If

                    If Stoch(Position) > stochMax Then
                        stochMax = Stoch(Position)
                    End If

                End If

            Next LigneCtr

            ' iSeuil is only needed after the loop, to widen the range and to place the threshold
            ' lines.
            iSeuil = System.Convert.ToInt32(Seuil)

            If stochMin > iSeuil Then
                stochMin = iSeuil
            End If

            If stochMax < 100 - iSeuil Then
                stochMax = 100 - iSeuil
            End If

            ' At least two points on or after DateDeb are needed; warm-up points alone do not
            ' count.
            If PositionAffiche > 0 Then

                Dim StochCurve As LineItem
                Dim DmmCurve As LineItem

                Dim colDataResult1 As System.DateTime()
                Dim colValuesResult1 As Double()

                Dim colValuesResult2 As Double()

                colValuesResult1 = Nothing
                colDataResult1 = Nothing

                '%K lissé sur 3
                StochCurve = IndicatorMME(3, DateDeb, DateFin, StochDate, Stoch, colDataResult1, colValuesResult1, True, StochGraphPane, GesFineColor.ColorGraphIndicatorMain)
                StochCurve.Line.IsAntiAlias = True
                StochCurve.Label.Text = My.Resources.STR_StockMarketIndicatorSTCLibelle1

                '%D = moyenne mobile du %K
                colValuesResult2 = Nothing
                ' %D is averaged from the smoothed %K output, not from the raw Stoch array.
                ' Nothing is passed for its date output, because %D reuses colDataResult1 as its X
                ' values.
                DmmCurve = IndicatorMME(PeriodeMoyenne, DateDeb, DateFin, colDataResult1, colValuesResult1, Nothing, colValuesResult2, True, StochGraphPane, GesFineColor.ColorGraphIndicator6)
                ' The dashed style tells %D apart from the solid %K curve.
                DmmCurve.Line.Style = DashStyle.Dash
                DmmCurve.Line.IsAntiAlias = True

                With StochGraphPane
                    .Legend.IsVisible = False
                    .Title.IsVisible = False

                    'Suppression des trait de Cadrage (haut et droit)
                    .Border.IsVisible = False
                    .Chart.Border.IsVisible = True

                    .Margin.Top = 0
                    .Margin.Left = 5
                    .Margin.Right = -5
                    .Margin.Bottom = 0

                    .IsFontsScaled = False

                    With .XAxis
                        .Type = AxisType.DateAsOrdinal

                        .MinorTic.IsOpposite = False
                        .MinorTic.IsInside = False
                        .MinorTic.IsOutside = False

                        .MajorTic.IsOutside = False

                        'Echelle non visible
                        .Scale.IsVisible = False

                        'Etendre l'axe jusqu'à la fin des dates pour ne pas masquer le dernier enregistrements
                        Dim iMaxNumberofvalue As Integer = Math.Ceiling((colDataResult1.Length - 1) * 1.02)
                        ' Same end padding as for RSI, but based on the count of smoothed %K
                        ' dates.
                        If (iMaxNumberofvalue <= colDataResult1.Length) Then
                            .Scale.Max = colDataResult1.Length + 1
                        Else
                            .Scale.Max = iMaxNumberofvalue
                        End If

                        'Mise à l'échelle automatique
                        .Scale.MinAuto = True
                    End With

                    With .YAxis
                        .MinorTic.IsAllTics = False
                        .MajorTic.IsAllTics = False
                        .Scale.IsVisible = False

                        'Echelle non visible
                        .IsVisible = False

                        ' Pads the widened %K range by 2% on each side, as for RSI.
                        .Scale.Min = stochMin - (stochMax - stochMin) * 0.02
                        .Scale.Max = stochMax + (stochMax - stochMin) * 0.02
                        .Scale.Mag = 0
                    End With
                End With

                'Tracé du BandBorder
                Call GraphiqueLigneZero(StochGraphPane)
                ' Threshold lines at Seuil and 100 - Seuil, the same as for RSI.
                Call DrawThresholdLines(StochGraphPane, iSeuil, 100 - iSeuil)

            Else
                'Pas de courbe à afficher ==> Suppression de tous les graphes
                Call Graph_PurgeGraph(StochGraphPane)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.STR_ButtonMSG, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Plots the percentage change between each displayed price and the price iPeriode rows
    ''' earlier. Threshold lines are drawn at -Latitude and +Latitude.
    ''' </summary>
    Private Sub Roc(ByVal TableName As String, ByVal DateDeb As Date, ByVal DateFin As Date, ByVal RocGraphPane As GraphPane, ByVal Periode As Decimal, ByVal Latitude As Decimal)
        'Calcul de l'indicateur ROC (Rate Of Change)
        Try
            Dim ROCMax As Double
            Dim ROCMin As Double

            Dim LigneCtr As Integer
            Dim Ctr_ROC As Integer
            Dim LigneFin As Integer
            Dim iLatitude As Integer
            Dim iPeriode As Integer
            Dim Position As Integer

            Dim RocValues As Double()
            Dim colDataResult1 As Double()

            'Nombre d'enregistrement pour l'action gérée
            Dim colData As System.DateTime()
            Dim colValues As Double()

            LigneFin = oDataSetMain.Tables(TableName).Rows.Count
            ReDim colData(LigneFin - 1)
            ReDim colValues(LigneFin - 1)

            colDataResult1 = Nothing
            RocValues = Nothing

            ROCMin = Double.MaxValue
            ' Both bounds start at the extremes because the rate of change can be negative.
            ROCMax = Double.MinValue

            iPeriode = System.Convert.ToInt32(Periode)
            iLatitude = System.Convert.ToInt32(Latitude)

            Position = -1

            For LigneCtr = 0 To LigneFin - 1

                'Pour chaque ligne, appel methode classe objet, transfert des valeurs dans les differentes colonnes
                colData(LigneCtr) = CDate(oDataSetMain.Tables(TableName).Rows(LigneCtr).Item(DataStockPricePeriod.ci_DateQuote))
                colValues(LigneCtr) = CDbl(oDataSetMain.Tables(TableName).Rows(LigneCtr).Item(DataStockPricePeriod.ci_Price))

                If colData(LigneCtr) >= DateDeb AndAlso colData(LigneCtr) <= DateFin Then

                    Position = Position + 1

                    'Calcul du Roc = ((Close - n period ago close)/(n period ago close)) * 100
                    If LigneCtr - iPeriode < 0 Then
                        ' Rows fewer than iPeriode from the start compare with row 0, and row 0
                        ' itself gives 0.
                        Ctr_ROC = 0
                    Else
                        Ctr_ROC = LigneCtr - iPeriode
                    End If

                    ReDim Preserve RocValues(Position)
                    ' For example, with iPeriode 10 at row 25, price 110 against 100 at row 15
                    ' gives 10. A zero earlier price makes the Double division give Infinity or
                    ' NaN rather than raise an exception.
                    RocValues(Position) = (colValues(LigneCtr) - colValues(Ctr_ROC)) / colValues(Ctr_ROC) * 100

                    ReDim Preserve colDataResult1(Position)
                    colDataResult1(Position) = colData(LigneCtr).ToOADate()

                    'Détermination des valeurs min et max de l'indicateur
                    If RocValues(Position) < ROCMin Then
                        ROCMin = RocValues(Position)
                    End If

                    If RocValues(Position) > ROCMax Then
                        ROCMax = RocValues(Position)
                    End If

                End If

            Next LigneCtr

            ' At least two displayed points are needed to draw; otherwise the pane is purged.
            If Position > 0 Then

                Dim RocCurve As LineItem

                RocCurve = RocGraphPane.AddCurve(My.Resources.STR_StockMarketIndicatorROCLibelle1, colDataResult1, RocValues, GesFineColor.ColorGraphIndicatorMain, SymbolType.None)
                RocCurve.Line.Width = 1
                RocCurve.Line.IsAntiAlias = True

                With RocGraphPane
                    .Legend.IsVisible = False
                    .Title.IsVisible = False

                    'Suppression des trait de Cadrage (haut et droit)
                    .Border.IsVisible = False
                    .Chart.Border.IsVisible = True

                    .Margin.Top = 0
                    .Margin.Left = 5
                    .Margin.Right = -5
                    .Margin.Bottom = 0

                    .IsFontsScaled = False

                    With .XAxis
                        .Type = AxisType.DateAsOrdinal

                        .MinorTic.IsOpposite = False
                        .MinorTic.IsInside = False
                        .MinorTic.IsOutside = False

                        .MajorTic.IsOutside = False

                        'Echelle non visible
                        .Scale.IsVisible = False

                        'Etendre l'axe jusqu'à la fin des dates pour ne pas masquer le dernier enregistrements
                        Dim iMaxNumberofvalue As Integer = Math.Ceiling((colDataResult1.Length - 1) * 1.02)
                        If (iMaxNumberofvalue <= colDataResult1.Length) Then
                            .Scale.Max = colDataResult1.Length + 1
                        Else
                            .Scale.Max = iMaxNumberofvalue
                        End If

                        'Mise à l'échelle automatique
                        .Scale.MinAuto = True
                    End With

                    With .YAxis
                        .MinorTic.IsAllTics = False
                        .MajorTic.IsAllTics = False
                        .Scale.IsVisible = False

                        ' The range is padded 2% on each side of the raw min and max. No threshold
                        ' widening is applied here, unlike RSI and the stochastic.
                        .Scale.Min = ROCMin - (ROCMax - ROCMin) * 0.02
                        .Scale.Max = ROCMax + (ROCMax - ROCMin) * 0.02
                        .Scale.Mag = 0
                    End With
                End With

                'Tracé du BandBorder
                Call GraphiqueLigneZero(RocGraphPane)
                ' Lines are symmetric around zero; for example, Latitude 5 draws them at -5 and
                ' +5.
                Call DrawThresholdLines(RocGraphPane, -iLatitude, iLatitude)

            Else
                'Pas de courbe à afficher ==> Suppression de tous les graphes
                Call Graph_PurgeGraph(RocGraphPane)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.STR_ButtonMSG, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Plots the difference, in price units, between each displayed price and the price iPeriode
    ''' rows earlier. The pane gets only a zero line, with no threshold lines.
    ''' </summary>
    Private Sub Momentum(ByVal TableName As String, ByVal DateDeb As Date, ByVal DateFin As Date, ByVal MomGraphPane As GraphPane, ByVal Periode As Decimal)
        'Calcul de l'indicateur Momentum
        Try
            Dim MomMax As Double
            Dim MomMin As Double

            Dim LigneCtr As Integer
            Dim Ctr_Mom As Integer
            Dim LigneFin As Integer
            Dim iPeriode As Integer

            Dim MomValues As Double()
            Dim Position As Integer
            Dim colDataResult1 As Double()

            'Nombre d'enregistrement pour l'action gérée
            Dim colData As System.DateTime()
            Dim colValues As Double()

            LigneFin = oDataSetMain.Tables(TableName).Rows.Count
            ReDim colData(LigneFin - 1)
            ReDim colValues(LigneFin - 1)

            colDataResult1 = Nothing
            MomValues = Nothing

            MomMin = Double.MaxValue
            ' Starts at Double.MinValue because momentum can be negative.
            MomMax = Double.MinValue

            iPeriode = System.Convert.ToInt32(Periode)

            Position = -1

            For LigneCtr = 0 To LigneFin - 1

                'Pour chaque ligne, appel methode classe objet, transfert des valeurs dans les differentes colonnes
                colData(LigneCtr) = CDate(oDataSetMain.Tables(TableName).Rows(LigneCtr).Item(DataStockPricePeriod.ci_DateQuote))
                colValues(LigneCtr) = CDbl(oDataSetMain.Tables(TableName).Rows(LigneCtr).Item(DataStockPricePeriod.ci_Price))

                If colData(LigneCtr) >= DateDeb AndAlso colData(LigneCtr) <= DateFin Then

                    Position = Position + 1

                    'Calcul du Momentum = Close - n period ago close
                    If LigneCtr - iPeriode < 0 Then
                        ' Early rows compare with row 0, so the first row of the table gives 0.
                        Ctr_Mom = 0
                    Else
                        Ctr_Mom = LigneCtr - iPeriode
                    End If

                    ReDim Preserve MomValues(Position)
                    ' For example, 110 now against 100 iPeriode rows earlier gives 10.
                    MomValues(Position) = colValues(LigneCtr) - colValues(Ctr_Mom)

                    ReDim Preserve colDataResult1(Position)
                    colDataResult1(Position) = colData(LigneCtr).ToOADate()

                    'Détermination des valeurs min et max de l'indicateur
                    If MomValues(Position) < MomMin Then
                        MomMin = MomValues(Position)
                    End If

                    If MomValues(Position) > MomMax Then
                        MomMax = MomValues(Position)
                    End If

                End If

            Next LigneCtr

            ' At least two displayed points are needed to draw.
            If Position > 0 Then

                Dim MomCurve As LineItem

                MomCurve = MomGraphPane.AddCurve(My.Resources.STR_StockMarketIndicatorROCLibelle1, colDataResult1, MomValues, GesFineColor.ColorGraphIndicatorMain, SymbolType.None)
                MomCurve.Line.Width = 1
                MomCurve.Line.IsAntiAlias = True

                With MomGraphPane
                    .Legend.IsVisible = False
                    .Title.IsVisible = False

                    'Suppression des trait de Cadrage (haut et droit)
                    .Border.IsVisible = False
                    .Chart.Border.IsVisible = True

                    .Margin.Top = 0
                    .Margin.Left = 5
                    .Margin.Right = -5
                    .Margin.Bottom = 0

                    .IsFontsScaled = False

                    With .XAxis
                        .Type = AxisType.DateAsOrdinal

                        .MinorTic.IsOpposite = False
                        .MinorTic.IsInside = False
                        .MinorTic.IsOutside = False

                        .MajorTic.IsOutside = False

                        'Echelle non visible
                        .Scale.IsVisible = False

                        'Etendre l'axe jusqu'à la fin des dates pour ne pas masquer le dernier enregistrements
                        Dim iMaxNumberofvalue As Integer = Math.Ceiling((colDataResult1.Length - 1) * 1.02)
                        If (iMaxNumberofvalue <= colDataResult1.Length) Then
                            .Scale.Max = colDataResult1.Length + 1
                        Else
                            .Scale.Max = iMaxNumberofvalue
                        End If

                        'Mise à l'échelle automatique
                        .Scale.MinAuto = True
                    End With

                    With .YAxis
                        .MinorTic.IsAllTics = False
                        .MajorTic.IsAllTics = False
                        .Scale.IsVisible = False

                        ' Padding is 2% of the raw range; a constant momentum gives a zero-height
                        ' range, with Min equal to Max.
                        .Scale.Min = MomMin - (MomMax - MomMin) * 0.02
                        .Scale.Max = MomMax + (MomMax - MomMin) * 0.02
                        .Scale.Mag = 0
                    End With
                End With

                'Tracé de la ligne zéro
                Call GraphiqueLigneZero(MomGraphPane)

            Else
                'Pas de courbe à afficher ==> Suppression de tous les graphes
                Call Graph_PurgeGraph(MomGraphPane)
            End If

        Catch ex As Exception
            ' The error is only displayed; the pane keeps any curve already added.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.STR_ButtonMSG, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
