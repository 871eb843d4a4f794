Imports GesFineIcon
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineMsg
Imports GesFineClass
Imports GesFineClass.BddClass
Imports GesFineClass.BddClass.Serialize
Imports ZedGraph
Imports ToolGraph

Partial Public Class F_SGraph
  Inherits Form


#Region "Sub de cacul des indicateurs et ajout au graph"

  '----------------------------------------------------------------------------------------------
  ' Permet d'afficher un indicateur sur le chart principal
  '----------------------------------------------------------------------------------------------
  Private Sub SecAff_GraphIndicator(ByVal oPane As GraphPane, ByVal oInd As PGraphIndicator, ByVal oDateFrom As Date, ByVal oDateTo As Date, ByVal oaDate As Date(), _
  ByVal aValue As Double(), ByVal nP1 As Decimal, ByVal nP2 As Decimal, ByVal nP3 As Decimal, ByVal nC1 As Color, ByVal nC2 As Color, ByVal nC3 As Color)

    Try

      Select Case oInd
        Case PGraphIndicator.SMA
          ' Each of the three averages is drawn only when its period is above zero. The Nothing
          ' outputs with True mean the curve goes straight onto oPane.
          If nP1 > 0 Then
            Call IndicatorMMA(nP1, oDateFrom, oDateTo, oaDate, aValue, Nothing, Nothing, True, oPane, nC1)
          End If
          If nP2 > 0 Then
            Call IndicatorMMA(nP2, oDateFrom, oDateTo, oaDate, aValue, Nothing, Nothing, True, oPane, nC2)
          End If
          If nP3 > 0 Then
            Call IndicatorMMA(nP3, oDateFrom, oDateTo, oaDate, aValue, Nothing, Nothing, True, oPane, nC3)
          End If

        Case PGraphIndicator.EMA
          If nP1 > 0 Then
            Call IndicatorMME(nP1, oDateFrom, oDateTo, oaDate, aValue, Nothing, Nothing, True, oPane, nC1)
          End If
          If nP2 > 0 Then
            Call IndicatorMME(nP2, oDateFrom, oDateTo, oaDate, aValue, Nothing, Nothing, True, oPane, nC2)
          End If
          If nP3 > 0 Then
            Call IndicatorMME(nP3, oDateFrom, oDateTo, oaDate, aValue, Nothing, Nothing, True, oPane, nC3)
          End If

        Case PGraphIndicator.BollingerBand
          ' For the bands nP1 is the period and nP2 the number of standard deviations, and both
          ' must be above zero.
          If nP1 > 0 AndAlso nP2 > 0 Then
            Call SecAff_GraphIndicatorBBS(nP1, nP2, oDateFrom, oDateTo, oaDate, aValue, oPane)
          End If

      End Select
    Catch ex As Exception
      ' Errors are shown with their stack trace and not rethrown, so the caller carries on with
      ' whatever was drawn so far.
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_MSG, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  '----------------------------------------------------------------------------------------------
  ' Permet d'afficher les Bandes de Bollinger sur le chart principal
  '----------------------------------------------------------------------------------------------
  Private Sub SecAff_GraphIndicatorBBS(ByVal nP1 As Decimal, ByVal nP2 As Decimal, ByVal oDateFrom As Date, ByVal oDateTo As Date, ByVal oaDate As Date(), ByVal aValue As Double(), ByVal oPane As GraphPane)
    Dim dResult As Double                 ' Résultat
    Dim dEcartType As Double              ' Somme des carrés des écarts
    Dim dEcartTypeBBS As Double           ' Ecart type
    Dim i As Integer                      '
    Dim j As Integer                      '
    Dim nPeriodP1 As Integer              '
    Dim nStart As Integer                 ' Premier indice de la période
    Dim lItems As Integer                 ' Nombre d'items OK avec les dates dans le tableau
    Dim dResultBBS As Double()             ' Tableau des Résultats      pour indicateur 
    Dim dUpperBBS() As Double             ' Tableau des moyennes supérieures
    Dim dLowerBBS() As Double             ' Tableau des moyennes inférieures
    Dim nWidth As Integer                 ' Nombre d'écarts types des bandes
    Dim aDate As Double()                 ' Tableau des dates
    Dim oUpper, oLower As LineItem

    Try

      '---- Initialisation des tableaux
      '---------------------------------
      aDate = Nothing
      dResultBBS = Nothing
      dUpperBBS = Nothing
      dLowerBBS = Nothing

      ' The period and width are converted to whole numbers before use.
      nPeriodP1 = CInt(nP1)
      nWidth = CInt(nP2)

      '---- Calculs des indicateurs
      '----------------------------
      lItems = -1
      ' The loop walks every date, but only dates in the range are stored. Windows for the first
      ' shown dates can still draw on values before oDateFrom. aValue must be indexed like
      ' oaDate.
      For i = 0 To oaDate.Length - 1
        '----- Mémorisation des items qui sont bien inclus entre les deux dates passées en paramètres
        If oaDate(i) >= oDateFrom AndAlso oaDate(i) <= oDateTo Then
          lItems += 1

          ' The window is cut short at the start of the table. For example, with a period of 20
          ' and i = 5, nStart is 0 and six values are averaged.
          If (i - nPeriodP1 + 1) < 0 Then
            nStart = 0
          Else
            nStart = i - nPeriodP1 + 1
          End If
          '----- Calcul de la moyenne arithmetique sur la periode
          dResult = 0
          For j = nStart To i
            dResult += aValue(j)
          Next j

          ' Mémorisation des valeurs
          ReDim Preserve dResultBBS(lItems)
          ' The mean divides by the number of values actually in the window, not by the period.
          dResultBBS(lItems) = dResult / (i - nStart + 1)
          '----- Calcul de l'ecart type sur la periode
          dEcartType = 0
          For j = nStart To i
            dEcartType += Math.Pow(aValue(j) - dResultBBS(lItems), 2)
          Next j
          ' This is the square root of the summed squared deviations divided by the number of values in the window.
          dEcartTypeBBS = Math.Sqrt((dEcartType / (i - nStart + 1)))

          ' Mémorisation des valeurs
          ReDim Preserve dUpperBBS(lItems)
          ' The bands sit nWidth deviations from the mean. For example, a mean of 100, a
          ' deviation of 5 and a width of 2 give 110 and 90.
          dUpperBBS(lItems) = dResultBBS(lItems) + nWidth * dEcartTypeBBS
          ReDim Preserve dLowerBBS(lItems)
          dLowerBBS(lItems) = dResultBBS(lItems) - nWidth * dEcartTypeBBS

          ' Conservation de la date sous forme de double
          ReDim Preserve aDate(lItems)
          aDate(lItems) = oaDate(i).ToOADate
        End If
      Next

      '---- On crée alors graphiquement l'indicateur
      '---------------------------------------------
      If lItems > -1 Then
        ' The label carries the width, so bands of different widths stay apart in the legend.
        oUpper = oPane.AddCurve(C_LAB17 & nWidth, aDate, dUpperBBS, Color.LightGray, SymbolType.None)
        oUpper.Line.Width = 1 ' epaisseur du trait
        oLower = oPane.AddCurve(C_LAB18 & nWidth, aDate, dLowerBBS, Color.LightGray, SymbolType.None)
        oLower.Line.Width = 1 ' epaisseur du trait

      End If

    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_MSG, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

#End Region


#Region "Sub d'affichage des indicateurs et révisions à la une"

  '----------------------------------------------------------------------------------------------
  ' Affichage des indicateurs et des révisions d'objectifs à la unes sur le graph
  '----------------------------------------------------------------------------------------------
  Private Sub SecAff_Graph(ByVal oSGraph As F_SGraph, ByVal nIDActif As String, ByVal oGraphPrice As PGraphPrice, ByVal oGraphOther As PGraphOther)
    Dim nPaneToAdd As Integer ' Position du pane à ajouter
    Dim oPane As GraphPane    ' Pane à créer
    Dim oDateFrom, oDateTo As Date
    Dim nC1, nC2, nC3 As NumericUpDown
    Dim oThisPane As GraphPane
    Dim oGraphOther1, oGraphOther2, oGraphOther3 As PGraphOther

    Try

      '------- Purge du chart s'il reste quelquechose à l'endroit où l'on doit le créer
      For Each oThisPane In oSGraph.graphique.MasterPane.PaneList
        ' The removal changes the list being enumerated, so the loop must stop right after it.
        ' Only the first pane with this tag is removed.
        If CInt(oThisPane.Tag) = CInt(oGraphPrice) Then
          oSGraph.graphique.MasterPane.PaneList.Remove(oThisPane)
          Exit For
        End If
      Next oThisPane

      '------- Création d'un nouveau Pane
      oPane = New GraphPane
      ' The tag lets the next call for the same oGraphPrice find and replace this pane.
      oPane.Tag = oGraphPrice

      '------- Détermination de la position d'insertion du nouveau pane
      Select Case oGraphPrice
        ' The insertion index grows with the number of oscillator combos holding a non-zero
        ' selection, so the panes keep a fixed stacking order. Index 0 is left to the pane
        ' already first in the list.
        Case PGraphPrice.Volume
          nPaneToAdd = 1
        Case PGraphPrice.OSC
          oGraphOther1 = CType(oSGraph.CmbCouleur4.SelectedValue, PGraphOther)
          If oGraphOther1 <> 0 Then
            nPaneToAdd = 2
          Else
            nPaneToAdd = 1
          End If
        Case PGraphPrice.OSC2
          oGraphOther2 = CType(oSGraph.CmbCouleur4.SelectedValue, PGraphOther)
          oGraphOther3 = CType(oSGraph.CmbCouleur5.SelectedValue, PGraphOther)
          If oGraphOther2 <> 0 AndAlso oGraphOther3 <> 0 Then
            nPaneToAdd = 3
          ElseIf oGraphOther2 = 0 AndAlso oGraphOther3 = 0 Then
            nPaneToAdd = 1
          Else
            nPaneToAdd = 2
          End If
      End Select

      '--- Définition des dates
      '------------------------
      oDateFrom = oSGraph.TxtDate1.Value.Date
      oDateTo = oSGraph.TxtDate2.Value.Date

      '------- Collecte des valeurs des controles
      nC1 = Nothing
      nC2 = Nothing
      nC3 = Nothing
      ' nC1 to nC3 stay Nothing for any other oGraphPrice. The oscillator calls below read their
      ' Value, so only these three cases can draw an oscillator.
      Select Case oGraphPrice
        Case PGraphPrice.Volume
          nC1 = oSGraph.TxtVariable7
          nC2 = oSGraph.TxtVariable8
          nC3 = oSGraph.TxtVariable9

        Case PGraphPrice.OSC
          nC1 = oSGraph.TxtVariable10
          nC2 = oSGraph.TxtVariable11
          nC3 = oSGraph.TxtVariable12

        Case PGraphPrice.OSC2
          nC1 = oSGraph.TxtUserMax1
          nC2 = oSGraph.TxtUserMax2
          nC3 = oSGraph.TxtUserMax3

      End Select

      '--- Ajout du pane dans le master chart (au bon endroit)
      If oGraphOther > 0 Then
        oSGraph.graphique.MasterPane.PaneList.Insert(nPaneToAdd, oPane)
      End If

      '------- Créer l'élément sur la GraphPane
      Select Case oGraphOther
        Case PGraphOther.Trans
          Call SecAff_GraphTrans(nIDActif, oDateFrom, oDateTo, oPane)

        Case PGraphOther.MACD
          Call SecAff_GraphOSC_MACD(nIDActif, oDateFrom, oDateTo, oPane, nC1.Value, nC2.Value, nC3.Value)

        Case PGraphOther.Stochastic
          Call Stochastique_Fast_Oscillator(nIDActif, oDateFrom, oDateTo, oPane, nC1.Value, nC2.Value, nC3.Value)

        Case PGraphOther.OBV
          Call SecAff_GraphOSC_OBV(nIDActif, oDateFrom, oDateTo, oPane, nC1.Value, nC2.Value, nC3.Value)

        Case PGraphOther.Momentum
          Call Momentum(nIDActif, oDateFrom, oDateTo, oPane, nC1.Value)

        Case PGraphOther.RSI
          Call Rsi(nIDActif, oDateFrom, oDateTo, oPane, nC1.Value, nC2.Value)

      End Select
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_MSG, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  '----------------------------------------------------------------------------------------------
  ' Affiche les données de transaction
  '----------------------------------------------------------------------------------------------
  Private Sub SecAff_GraphTrans(ByVal sTable As String, ByVal oDateFrom As Date, ByVal oDateTo As Date, ByVal oGrPane As GraphPane)
    '-------------------------------------------------------
    ' Affiche les données de transaction
    '-------------------------------------------------------
    Dim lRowCount As Decimal
    Dim lRows As Integer
    Dim lRowsCpt As Integer
    Dim olDrDatas As DataRow
    Dim olPtPairCredit, olPtPairDebit As PointPairList
    Dim olPtCredit, olPtDebit As PointPair
    Dim olBarCredit, olBarDebit As BarItem
    Dim iPlusBarre As Integer
    Dim olColor As Color

    Try

      olPtPairCredit = New PointPairList          '
      olPtPairDebit = New PointPairList          '

      lRowCount = 0                   ' Solde
      ' The table name is the nIDActif passed in by SecAff_Graph.
      lRows = oDataSetMain.Tables(sTable).Rows.Count

      '---- Parcours du tableau
      '-------------------------
      For lRowsCpt = 0 To lRows - 1
        olDrDatas = oDataSetMain.Tables(sTable).Rows(lRowsCpt)

        ' Rows are kept from oDateFrom up to oDateTo.
        If CDate(olDrDatas(CS_DSECAFF_DATE)) >= oDateFrom AndAlso CDate(olDrDatas(CS_DSECAFF_DATE)) <= oDateTo Then

          olPtCredit = New PointPair            ' Point pour le crédit
          olPtDebit = New PointPair            ' Point pour le débit

          ' Date commune aux deux lignes
          olPtCredit.X = CDate(olDrDatas(CS_DSECAFF_DATE)).ToOADate
          olPtDebit.X = olPtCredit.X

          ' Recup de la valeur crédit du solde
          If olDrDatas(CS_DSECAFF_MONTANTCREDIT) IsNot System.DBNull.Value Then
            olPtCredit.Y = CDbl(olDrDatas(CS_DSECAFF_MONTANTCREDIT))
          Else
            olPtCredit.Y = 0
          End If

          ' A rise over the previous balance puts the credit point in the credit series only. Otherwise the
          ' credit series gets olPtDebit, whose Y is never set here, so only the debit colour
          ' shows for that date.
          If (lRowCount < CDec(olDrDatas(CS_DSECAFF_SOLDEACTUEL))) Then
            olPtPairCredit.Add(olPtCredit)
            olPtPairDebit.Add(olPtDebit)
          Else
            olPtPairCredit.Add(olPtDebit)
            olPtPairDebit.Add(olPtCredit)
          End If

        End If
        ' The previous balance is updated on every row, including rows before oDateFrom. The
        ' first plotted bar therefore compares against the last balance before the range, and
        ' against zero when the table starts in range.
        lRowCount = CDec(olDrDatas.Item(CS_DSECAFF_SOLDEACTUEL))

      Next lRowsCpt

      ' A single point gives no usable bar layout, so the pane is purged instead.
      If olPtPairCredit.Count > 1 Then
        ' Ajout des barres
        '--------------------------
        olBarCredit = oGrPane.AddBar(C_LAB35, olPtPairCredit, olColor)
        olBarCredit.Bar.Fill = New Fill(GesFineColor.ColorGraphBarCredit1)
        olBarCredit.Bar.Border.IsVisible = False
        olBarDebit = oGrPane.AddBar(C_LAB38, olPtPairDebit, olColor)
        olBarDebit.Bar.Fill = New Fill(GesFineColor.ColorGraphBarDebit1)
        olBarDebit.Bar.Border.IsVisible = False

        With oGrPane
          ' Propriétés des barres
          .BarSettings.Type = BarType.Cluster
          .BarSettings.MinClusterGap = 0

          .Legend.IsVisible = False                   ' Légende non visible
          .Title.IsVisible = False                    ' Titre non visible
          .Border.IsVisible = False                   ' Bordure extérieur non visible
          .Chart.Border.IsVisible = True              ' Bordure du tableau visible

          .Margin.Top = 0                           ' Marge du haut
          .Margin.Left = 5                            ' Margin de gauche
          ' The negative right margin pulls the chart against the pane's right edge.
          .Margin.Right = -5                          ' Marge de droite
          .Margin.Bottom = 0                          ' Marge du bas

          .IsFontsScaled = False                      ' Font non scalées

          ' Définition des Axes
          ' -------------------
          With .XAxis
            .Type = AxisType.DateAsOrdinal ' Type de l'axe : date
            .MinorTic.IsOpposite = False
            .MinorTic.IsInside = False
            .MinorTic.IsOutside = False
            .MajorTic.IsOutside = False    ' Tics majeurs non visibles
            .Scale.IsVisible = False       ' Traits de repère non visibles
            'On rajoute 2% pour éviter que la sécurité ne touche le bord droit du chart, 
            'cela permet à l'utilisateur de cliquer sur la dernière bougie
            iPlusBarre = CInt(Math.Ceiling((olPtPairCredit.Count - 1) * 1.02))
            If iPlusBarre <= olPtPairCredit.Count Then
              .Scale.Max = olPtPairCredit.Count + 1
            Else
              .Scale.Max = iPlusBarre
            End If
            .Scale.MinAuto = True

          End With
          ' -------------------

          With .YAxis
            .MinorTic.IsAllTics = False     ' Pas de tics mineurs
            .MajorTic.IsAllTics = False     ' Pas de tics majeurs
            .Scale.IsVisible = False        ' Traits de repère non visibles
            .Scale.MaxAuto = True           ' maximum géré automatiquement
            .Scale.MinAuto = True           ' minimum géré automatiquement
            .Scale.Mag = 0                  ' Masquer l'étiquette "x 10"
          End With
          ' -------------------

        End With

        ' Ajout des dates sur la gauche du graphique
        Call SecAff_GraphDatesLeft(oGrPane)

      Else
        Call Graph_PurgeGraph(oGrPane)
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_MSG, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

#End Region

  '----------------------------------------------------------------------------------------------
  ' Créer l'indicateur OSC MACD sur le chart demandé
  '----------------------------------------------------------------------------------------------
  Private Sub SecAff_GraphOSC_MACD(ByVal sTable As String, ByVal oDateFrom As Date, ByVal oDateTo As Date, ByVal oPane As GraphPane, ByVal nP1 As Decimal, ByVal nP2 As Decimal, ByVal nP3 As Decimal)

    '---------------------------------------------------------------------
    ' Créer les indicateurs OSC sur le chart demandé (MACD)
    '---------------------------------------------------------------------
    Dim i As Integer                  ' Compteur
    Dim nRows As Integer              ' Nombre de lignes de la table
    Dim dMMACpt1 As Double()          ' Tableau des résultat de la première MME
    Dim dMMACpt2 As Double()          ' Tableau des résultat de la deuxième MME
    Dim aMMEDate As DateTime()        ' Dates retournées par la première MME
    Dim aOSCDate As DateTime()        ' Dates de la table
    Dim dOSCValue As Double()         ' Soldes de la table
    Dim nMaxValueMACD As Double       ' Pour gérer le min et le max du chart
    Dim nMinValueMACD As Double       ' Pour gérer le min et le max du chart
    Dim dMACD As Double()             ' Tableau des résultat de la comparaison
    Dim dMACDTrans() As Double        ' Valeur transformée
    Dim oCrvMACD, oCrvHisto As LineItem ' Création des courbes
    Dim dReturnSGData() As Double     ' Valeur retournée par la fonction d'indicateur SG
    Dim aDateOA As Double()           ' Dates sous forme de double
    Dim nLenTab As Integer
    Dim oColor As Color               ' Couleur par défaut


    Try

      ' Redimensionnement des tableaux
      nRows = oDataSetMain.Tables(sTable).Rows.Count
      ' With an empty table these arrays are empty and the MME calls receive no data.
      ReDim aOSCDate(nRows - 1)
      ReDim dOSCValue(nRows - 1)

      ' Récupération des données
      For i = 0 To nRows - 1
        aOSCDate(i) = CDate(oDataSetMain.Tables(sTable).Rows(i)(CS_DSECAFF_DATE))
        dOSCValue(i) = CDbl(oDataSetMain.Tables(sTable).Rows(i)(CS_DSECAFF_SOLDEACTUEL))
      Next

      ' Pour P1
      aMMEDate = Nothing
      dMMACpt1 = Nothing
      ' aMMEDate and dMMACpt1 are read back after this call. The second call leaves its dates as
      ' Nothing because the first call's dates are reused.
      Call IndicatorMME(nP1, oDateFrom, oDateTo, aOSCDate, dOSCValue, aMMEDate, dMMACpt1, False, Nothing, oColor)

      ' Pour P2
      dMMACpt2 = Nothing
      Call IndicatorMME(nP2, oDateFrom, oDateTo, aOSCDate, dOSCValue, Nothing, dMMACpt2, False, Nothing, oColor)

      ' Fewer than two dates cannot form a curve, so the pane is purged instead.
      If aMMEDate IsNot Nothing AndAlso aMMEDate.Length > 1 Then

        ReDim dMACD(aMMEDate.Length - 1)
        ReDim aDateOA(aMMEDate.Length - 1)

        ' Déduction et mise en mémoire 
        For i = 0 To aMMEDate.Length - 1
          ' Both averages are read by the index of aMMEDate, so both calls must return one value
          ' per date of the same range.
          dMACD(i) = dMMACpt1(i) - dMMACpt2(i)
          aDateOA(i) = aMMEDate(i).ToOADate
        Next

        oCrvMACD = oPane.AddCurve(C_LAB36, aDateOA, dMACD, GesFineColor.ColorGraphIndicatorMain, SymbolType.None)

        ' Calcul de la signalétique
        dReturnSGData = Nothing
        ' The signal line is drawn on the pane by this call, and its values are also returned
        ' for the histogram below.
        Call IndicatorMME(nP3, oDateFrom, oDateTo, aMMEDate, dMACD, Nothing, dReturnSGData, True, oPane, GesFineColor.ColorGraphIndicatorSignal)

        ReDim dMACDTrans(aMMEDate.Length - 1)
        nMinValueMACD = Double.MaxValue
        ' The maximum starts at 0, so the scale top is never below zero. The minimum starts at
        ' Double.MaxValue so the first value replaces it.
        nMaxValueMACD = 0

        ' On a ajouté les courbes signal et MACD, il faut ajouter l'histogramme (Transform MACD)
        For i = 0 To aMMEDate.Length - 1
          ' The histogram is three times MACD minus signal. For example, a MACD of 1.5 and a
          ' signal of 1.0 give 1.5.
          dMACDTrans(i) = (dMACD(i) - dReturnSGData(i)) * 3
          If dMACD(i) < nMinValueMACD Then nMinValueMACD = dMACD(i)
          If dReturnSGData(i) < nMinValueMACD Then nMinValueMACD = dReturnSGData(i)
          If dMACDTrans(i) < nMinValueMACD Then nMinValueMACD = dMACDTrans(i)
          If dMACD(i) > nMaxValueMACD Then nMaxValueMACD = dMACD(i)
          If dReturnSGData(i) > nMaxValueMACD Then nMaxValueMACD = dReturnSGData(i)
          If dMACDTrans(i) > nMaxValueMACD Then nMaxValueMACD = dMACDTrans(i)
        Next

        oCrvHisto = oPane.AddCurve(C_LAB38, aDateOA, dMACDTrans, Color.LightSalmon, SymbolType.None)
        oCrvHisto.Line.Width = 1                                   ' épaisseur du trait
        oCrvHisto.Line.Fill.Color = Color.PeachPuff
        oCrvHisto.Line.Fill.Type = FillType.Solid
        oCrvHisto.Line.IsAntiAlias = True                          ' anti aliaser les courbes

        '--- Gestion de l'affichage et de du pane
        '--------------------------------------------
        With oPane
          .Legend.IsVisible = False                      ' Légende non visible
          .Title.IsVisible = False                       ' Titre non visible
          .Border.IsVisible = False                      ' Bordure extérieur non visible
          .Chart.Border.IsVisible = True                ' Bordure du tableau visible

          .Margin.Top = 0                             ' Marge du haut
          .Margin.Left = 5                               ' Margin de gauche
          .Margin.Right = -5                             ' Marge de droite
          .Margin.Bottom = 0                             ' Marge du bas

          .IsFontsScaled = False                         ' non scalées

          ' Définition des Axes
          ' -------------------
          With .XAxis
            .Type = AxisType.DateAsOrdinal               ' Type de l'axe : date
            .MinorTic.IsOpposite = False
            .MinorTic.IsInside = False
            .MinorTic.IsOutside = False
            .MajorTic.IsOutside = False                   ' Tics majeurs non visibles
            .Scale.IsVisible = False                      ' Traits de repère non visibles
            'On rajoute 2% pour éviter que la sécurité ne touche le bord droit du chart, 
            'cela permet à l'utilisateur de cliquer sur la dernière bougie
            nLenTab = CInt(Math.Ceiling((aMMEDate.Length - 1) * 1.02))
            If nLenTab <= aMMEDate.Length Then
              .Scale.Max = aMMEDate.Length + 1
            Else
              .Scale.Max = nLenTab
            End If

            .Scale.MinAuto = True

          End With
          ' -------------------

          With .YAxis
            .MinorTic.IsAllTics = False                   ' Pas de tics mineurs
            .MajorTic.IsAllTics = False                   ' Pas de tics majeurs
            .Scale.IsVisible = False                      ' Traits de repère non visibles
            ' The scale is widened by 2% of the range on each side. For example, a min of -10
            ' and a max of 40 give -11 to 41.
            .Scale.Min = nMinValueMACD - (nMaxValueMACD - nMinValueMACD) * 0.02 ' Valeur min en fonction du MACD
            .Scale.Max = nMaxValueMACD + (nMaxValueMACD - nMinValueMACD) * 0.02 ' Valeur max en fonction du MACD
            .Scale.Mag = 0                                ' Masquer l'étiquette "x 10"
          End With
          ' -------------------

        End With

        ' Ajout des dates sur la gauche du graphique
        Call SecAff_GraphDatesLeft(oPane)

      Else
        Call Graph_PurgeGraph(oPane)
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_MSG, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

End Class
