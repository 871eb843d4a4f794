' Implements the trend tab of the form: printing the trend grid, saving grid column widths and
' order into one XML setting, and rebuilding the ZedGraph trend chart. RefreshGraph takes the
' checked securities from a plugin tree view and filters them by the classification tree. It loads
' Security and ModifiedTrendParameters2 rows into the main dataset and can merge the latest live
' prices. It then plots, for each security, the cumulative relative change of its split-adjusted
' price. The chart's date bounds go into TrendChart.Tag, which UpdateParameterLine reads to draw a
' straight line for the annual rate. bGlobalInProgress suppresses the settings saves and the line
' update, and slColorSecurity keeps each security's colour across refreshes.
Imports ZedGraph
Imports GesFineBdd
Imports GesFineClass
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.SQLite
Imports PluginUIInterface
Imports MainSecurityTrend.SecurityTrendVariable
Imports MainSecurityTrend.SecurityTrendSetting

''' <summary>
''' Classe principale du programme
''' </summary>
''' <remarks></remarks>
Partial Public Class F_STrend
    Inherits System.Windows.Forms.Form

#Region "Champs"

#End Region

#Region "Load Form"

#Region "Event Load Form"

    ''' <summary>
    ''' Evènement de demande d'impression du tableau en cours
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PrintTrendGrid(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The print title defaults to the display name that matches the id returned by the
            ' plugin engine call.
            Dim stIdTInput As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PS_PluginName), PS_NameSpace, PS_EngineName, Nothing).ToString()
            Dim stCurrentPluginName As String = Get_PluginNameDisplay(stIdTInput)

            ' The test uses the untrimmed text, so a box holding only spaces still replaces the
            ' title, with an empty string after Trim.
            If PrintNameBox.Text <> String.Empty Then
                stCurrentPluginName = PrintNameBox.Text.Trim()
            End If

            '----- on imprime
            Dim slCheckedColumn As New SortedList

            ' Average, Min and Max are each entered with the value False, keyed by their grid
            ' column index. The list is passed to PrintRun as its last argument.
            slCheckedColumn.Add(AverageColumn.Index, False)
            slCheckedColumn.Add(MinColumn.Index, False)
            slCheckedColumn.Add(MaxColumn.Index, False)

            oPrintGrid.PrintRun( _
                                stCurrentPluginName, _
                                New DataGridView() {TrendGrid}, _
                                DGVType.Normal, _
                                PrintingProfiles_GetItemChecked(ReportDropDown), _
                                DirectCast(Nothing, Bitmap), _
                                slCheckedColumn)


            slCheckedColumn = Nothing

        Catch ex As Exception
            ' Errors are shown in a dialog with the stack trace and are not rethrown, so a failed
            ' print leaves the form usable.
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, PS_DllFile, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Read-modify-write of the stored width list: the current XML string is read, the entry for
    ''' the resized column is changed, and the whole string is written back. While bGlobalInProgress
    ''' is set, nothing is written, so column changes made during that time do not reach the
    ''' settings.
    ''' </summary>
    Private Sub SaveColumnWidth(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        If Not bGlobalInProgress Then
            Dim stXmlList As String = GetXml_KeyString(XmlDocReference, XmlKeyDgvDisplayColumnWidthList_ModTrend, PS_DllFile)

            DGV_Set_DisplayColumnWidth(stXmlList, e.Column.Index, e.Column.Width)

            SetXml_KeyValue(XmlKeyDgvDisplayColumnWidthList_ModTrend, stXmlList, PS_DllFile)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same XML key as SaveColumnWidth, so column order and column widths live in one list
    ''' string. The order is rebuilt from the full TrendGrid.Columns collection, not just from the
    ''' moved column.
    ''' </summary>
    Private Sub SaveColumnOrder(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        If Not bGlobalInProgress Then
            Dim stXmlList As String = GetXml_KeyString(XmlDocReference, XmlKeyDgvDisplayColumnWidthList_ModTrend, PS_DllFile)

            DGV_Set_DisplayColumnIndex(TrendGrid.Columns, stXmlList)

            SetXml_KeyValue(XmlKeyDgvDisplayColumnWidthList_ModTrend, stXmlList, PS_DllFile)
        End If
    End Sub

    ''' <summary>
    ''' Turns MultiSelect off and straight back on, so the grid passes through single-select mode
    ''' and ends with multi-selection enabled.
    ''' </summary>
    Private Sub ResetMultiSelect(ByVal sender As Object, ByVal e As EventArgs)
        TrendGrid.MultiSelect = False
        TrendGrid.MultiSelect = True
    End Sub

    ''' <summary>
    ''' Runs the full rebuild only when bSelectWithProfile is true and the graph tool agrees to
    ''' load. Otherwise the engine is told the load was cancelled. With rt equal to SecurityList,
    ''' the XTS table is reused if it already exists; other refresh types always reload it.
    ''' </summary>
    Private Sub RefreshGraph(ByVal bSelectWithProfile As Boolean, ByVal rt As RefreshType)
        Try
            If bSelectWithProfile AndAlso oToolGraph.Ctrl_IfLoadEvenIfExistGraphObject(TrendChart) = True Then

                ' on charge les données si nécessaires
                Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PS_PluginName), PS_NameSpace, PS_EngineLoadBdd, New Object() {oRM.GetString(PS_EngineLoadBdd_ModeFirstLoad), True})

                ' When the security plugin is missing, stListSecurity stays empty and the array
                ' keeps its single unset element. VB compares that element as equal to
                ' String.Empty, so the live merge and the plotting below are skipped.
                Dim oControl As Object = Get_Plugin(PS_ClassName, True)
                Dim oTre_Security As TreeView = Nothing

                ' on récupère la liste primaire des valeurs cochées
                Dim stListSecurity As String = String.Empty
                Dim bAllSecuritySelected As Boolean = True
                Dim astIdListSecuritySelected(0) As String

                Dim iIdListSecurity As Integer
                ' lecture de la classe  
                If oControl IsNot Nothing Then
                    oTre_Security = DirectCast(DirectCast(oControl, IPlugin).ReturnControlOfItems, TreeView)

                    ' recuperation de la liste des valeurs cochées
                    iIdListSecurity = Get_SecurityListCheck(oTre_Security, String.Empty).iIdList
                    ' The SQL further down places this string right after "-1" inside its IN
                    ' clauses, so an empty list gives "IN (-1)" and returns no rows instead of
                    ' failing.
                    stListSecurity = Get_SecurityListIdCheckedFromIdList(oTre_Security, iIdListSecurity, True)
                    ' on essaye la liste des id sous forme de tableau trié pour l'utiliser
                    ' par la suite avec la méthode "BinarySearch"
                    astIdListSecuritySelected = stListSecurity.Split(","c)
                    ' The ids are sorted as strings, so "10" comes before "9". This is still valid
                    ' because Array.BinarySearch below uses the same default comparer.
                    Array.Sort(astIdListSecuritySelected)

                    ' The node keyed by the list id is checked before use. Its children's
                    ' all-checked state decides, together with the classification tree, whether
                    ' the filter label is shown.
                    If Not oTre_Security.Nodes(iIdListSecurity.ToString) Is Nothing Then
                        ' si on est à 1 erreur et que globalement la liste n'apparait pas
                        ' cela vient de là.
                        bAllSecuritySelected = Treeview_CtrlAllCheckUnCheck(True, oTre_Security.Nodes(iIdListSecurity.ToString).Nodes, 1)
                    End If

                    ' on s'assurer que l'indice de référence est dans la liste pour être trendé
                    If iIdIndiceRef > 0 AndAlso stListSecurity <> String.Empty Then
                        ' Makes sure the reference index is trended as well. Example: the list
                        ' holds 3 and 7 and iIdIndiceRef is 5; the search returns a negative
                        ' value, so ",5" is appended to the SQL list and 5 to the array.
                        If Array.BinarySearch(astIdListSecuritySelected, iIdIndiceRef.ToString) < 0 Then
                            stListSecurity &= "," & iIdIndiceRef.ToString

                            ' ReDim Preserve with the old Length as the new upper bound grows the
                            ' array by exactly one slot. The array is no longer sorted after that,
                            ' but no further binary search is done on it.
                            ReDim Preserve astIdListSecuritySelected(astIdListSecuritySelected.Length)
                            astIdListSecuritySelected(astIdListSecuritySelected.Length - 1) = iIdIndiceRef.ToString
                        End If
                    End If
                End If

                ' on récupère la liste des classifications cochées
                oControl = Get_Plugin(PS_ClassNameMod, True)
                Dim oTre_Classif As TreeView = Nothing
                Dim bAllClassifSelected As Boolean = True

                ' lecture de la classe 
                If oControl IsNot Nothing Then
                    oTre_Classif = DirectCast(DirectCast(oControl, IPlugin).ReturnControlOfItems, TreeView)

                    ' on sélectionne tout dans cette combo pour charger tous les IdSecurity
                    bAllClassifSelected = Treeview_CtrlAllCheckUnCheck(True, oTre_Classif.Nodes, 1)
                End If

                ' filtrage de la liste par les classifications
                Dim stSecurityUsedForFilter As String = Get_ClassificationListIdSecurity(oTre_Classif, stListSecurity)

                ' An empty classification result leaves the security list unchanged. Otherwise
                ' only the ids present in both lists are kept.
                If stSecurityUsedForFilter <> String.Empty Then
                    stListSecurity = Get_ListFilter(stListSecurity, stSecurityUsedForFilter, FilterType.OnlyFilterIn)
                End If

                ' The filter label is shown as soon as either tree is not fully checked.
                If bAllClassifSelected = False OrElse bAllSecuritySelected = False Then
                    ToolbarFilterLabel.Visible = True
                Else
                    ToolbarFilterLabel.Visible = False
                End If

                ' on recharge dans tous les cas si la table Security n'existe pas
                If rt <> RefreshType.SecurityList OrElse oDataSetMain.Tables(XTS) Is Nothing Then

                    '--- remplissage de la table avec les Security et le rcd
                    Dim stMaxDate As String
                    Dim stMinDate As String
                    Dim stCommand As String

                    ' The lower date bound is the last working day found from the day before the
                    ' start date. This gives each curve a baseline price just before the chosen
                    ' period.
                    stMinDate = FormatDate_DateToBdd(Get_DateLastWorkingDay(StartDatePicker.Value.AddDays(-1), Globalization.CultureInfo.CurrentCulture, WorkingDayType.Standard))
                    stMaxDate = FormatDate_DateToBdd(EndDatePicker.Value)
                    ' Two statements are sent in one command. The trend rows are ordered by
                    ' security, then ascending date, then newest CreationDate first.
                    stCommand = "SELECT * FROM Security WHERE Id IN (-1" & stListSecurity & ") " & _
                                ";SELECT * FROM ModifiedTrendParameters2 WHERE RcdDate >= " & stMinDate & _
                                " AND IdSecurity IN (-1" & stListSecurity & ") AND RcdDate <= " & stMaxDate & _
                                " ORDER BY IdSecurity, RcdDate ASC, CreationDate DESC;"

                    LoadTableBddInTableDts(XTS, stCommand, oConnection, oDataSetMain, Nothing)

                    ' ajout de la colonne IsChecked
                    Dim oDataColumn As DataColumn = New DataColumn
                    With oDataColumn
                        .ColumnName = XTSMT_IsChecked
                        .ReadOnly = False
                        .DataType = GetType(Boolean)
                        .AllowDBNull = False
                        .DefaultValue = False
                    End With
                    oDataSetMain.Tables(XTS).Columns.Add(oDataColumn)

                    With oDataSetMain.Tables(XTS)
                        ' The composite key (IdSecurity, RcdDate) is what lets Rows.Find take the
                        ' two-value array below. It also requires that pair to be unique within
                        ' the loaded rows.
                        .PrimaryKey = New DataColumn() {oDataSetMain.Tables(XTS).Columns(XTSMT_IdSecurity), oDataSetMain.Tables(XTS).Columns(XTSMT_RcdDate)}
                    End With

                End If

                ' cableage ratable si vide et mode de trend sélectionné
                If astIdListSecuritySelected(0) <> String.Empty AndAlso ToolbarLiveCombo.SelectedIndex = 1 Then
                    If oDataSetLive.Tables(XTSL) IsNot Nothing Then
                        ' recup table Security
                        Dim oDRSecurty As DataRow
                        Dim oDRTrend As DataRow

                        Dim dtRcdDate As Date

                        For z As Integer = 0 To astIdListSecuritySelected.Length - 1
                            ' on arrete d'utiliser les datasets "live" qui ne servent plus qu'à récupérer 1 fois sur 2 la dernier valeur
                            oDRSecurty = oDataSetLive.Tables(XTSL).Rows.Find(CInt(astIdListSecuritySelected(z)))

                            If oDRSecurty IsNot Nothing Then
                                If oDRSecurty(XTSL_RcdDate) IsNot DBNull.Value Then
                                    ' test de la clé RcdDate, si oui on large du test sur la clé RcdPrice
                                    dtRcdDate = CDate(oDRSecurty(XTSL_RcdDate)).Date

                                    ' A live value is used only if its calendar date falls between
                                    ' the start and end pickers, both dates included.
                                    If dtRcdDate <= EndDatePicker.Value.Date Then

                                        ' test sur la date
                                        If dtRcdDate >= StartDatePicker.Value.Date Then
                                            ' controle de la clé RcdPrice
                                            If oDRSecurty.Item(XTSL_RcdPrice) IsNot DBNull.Value Then
                                                ' Test sur la valeur des parametres
                                                ' controle sur le premier enreg. des parametres
                                                oDRTrend = oDataSetMain.Tables(XTS).Rows.Find(New Object() {CInt(astIdListSecuritySelected(z)), dtRcdDate})

                                                If oDRTrend Is Nothing Then
                                                    ' même pas de trending existant
                                                    oDataSetMain.Tables(XTS).Rows.Add(New Object() {CInt(astIdListSecuritySelected(z)), dtRcdDate, oDRSecurty.Item(XTSL_RcdPrice), True})
                                                Else
                                                    ' si l'utilisateur avait une date saisie on met à jour celle-çi
                                                    If CBool(oDRTrend.Item(XTSMT_IsChecked)) = True Then
                                                        oDRTrend.Item(XTSMT_RcdPrice) = oDRSecurty.Item(XTSL_RcdPrice)
                                                        oDRTrend.AcceptChanges()
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        ' Commits the added rows as well, so the whole table is in the Unchanged
                        ' state before plotting.
                        oDataSetMain.Tables(XTS).AcceptChanges()
                    End If
                End If

                ' on purge les graphiques existants
                ' on créer un nouveau graphique
                TrendChart.MasterPane.PaneList.Clear()
                Dim oGraphPane As New GraphPane
                TrendChart.MasterPane.PaneList.Add(oGraphPane)

                With oGraphPane
                    .Rect = New Drawing.Rectangle(1, 1, TrendChart.Width - 2, TrendChart.Height - 2)
                End With

                If astIdListSecuritySelected(0) <> String.Empty Then
                    ' on parcours la liste et on trace des courbes
                    Dim dbArray_RelatifDiff As Double()
                    Dim dbArray_DateValue As Double()
                    Dim oDR_FoundTrend() As DataRow
                    Dim oDR_FoundSplit() As DataRow
                    Dim dbCurrentValue As Double
                    Dim dbPreviousBaseIndice As Double
                    Dim dbPreviousAsset As Double
                    Dim dbPreviousDateValue As Double
                    ' These start values track the smallest and largest X values plotted. The X
                    ' values are OLE Automation date numbers, not relative values.
                    Dim dbCurve_RelativeMinValue As Double = 99999
                    Dim dbCurve_RelativeMaxValue As Double = 0
                    Dim iIndexSplit As Integer
                    Dim dbRatio As Double
                    Dim oDR_TS As DataRow

                    For x As Integer = 0 To astIdListSecuritySelected.Length - 1
                        ' Trend rows and split rows for the current security are both fetched
                        ' sorted by RcdDate, which the forward walk over splits below depends on.
                        oDR_FoundTrend = oDataSetMain.Tables(XTS).Select(XTSMT_IdSecurity & FCT_Equal & astIdListSecuritySelected(x), XTSMT_RcdDate)

                        oDR_FoundSplit = oDataSetMain.Tables(XTSS).Select(XTSMT_IdSecurity & FCT_Equal & astIdListSecuritySelected(x), XTSMT_RcdDate)

                        ReDim dbArray_DateValue(oDR_FoundTrend.Length - 1)
                        ReDim dbArray_RelatifDiff(oDR_FoundTrend.Length - 1)

                        dbRatio = 1

                        ' Folds every split into one starting ratio: divide by the factor for
                        ' split rows, multiply for the others. Example: one split row with factor
                        ' 2 gives a ratio of 0.5, so prices before it are halved to the post-split
                        ' level. Passing its date later multiplies the ratio by 2 again, back to
                        ' 1.
                        If oDR_FoundSplit.Length > 0 Then
                            ' split sont triés dans l'ordre croissant des dates
                            ' on récupère les pires facteurs 1 -1 1 1 etc... et on en fait un seul présumé
                            For Each oDR_TS In oDR_FoundSplit

                                If CBool(oDR_TS.Item(FCT_IsSplitted)) = True Then
                                    dbRatio /= CDbl(oDR_TS.Item(FCT_Factor))
                                Else
                                    dbRatio *= CDbl(oDR_TS.Item(FCT_Factor))
                                End If

                            Next

                        End If


                        ' on test si la reference est la bonne ou pas
                        iIndexSplit = 0

                        For x1 As Integer = 0 To oDR_FoundTrend.Length - 1
                            ' On controle que l'ensemble des splits sont pris en compte

                            If oDR_FoundSplit.Length > 0 AndAlso iIndexSplit < oDR_FoundSplit.Length Then

                                ' Walking forward in date order undoes each split once a trend
                                ' row reaches its date. After every split has been passed, the
                                ' ratio is back to 1. Every split reached by a row is consumed at
                                ' that row, and splits dated before the first row at that row.
                                Do While iIndexSplit < oDR_FoundSplit.Length AndAlso (CDate(oDR_FoundTrend(x1).Item(XTSMT_RcdDate)) >= CDate(oDR_FoundSplit(iIndexSplit).Item(XTSMT_RcdDate)))

                                    If CBool(oDR_FoundSplit(iIndexSplit).Item(FCT_IsSplitted)) = True Then
                                        dbRatio *= CDbl(oDR_FoundSplit(iIndexSplit).Item(FCT_Factor))
                                    Else
                                        dbRatio /= CDbl(oDR_FoundSplit(iIndexSplit).Item(FCT_Factor))
                                    End If

                                    iIndexSplit += 1
                                Loop
                            End If

                            ' The split-adjusted price is rounded to the number of decimals stored
                            ' in that row's Precision column.
                            dbCurrentValue = Math.Round(CDbl(oDR_FoundTrend(x1).Item(XTSMT_RcdPrice)) * dbRatio, CInt(oDR_FoundTrend(x1).Item(XTSMT_Precision)))

                            ' The first row is plotted at the baseline working day rather than at
                            ' its own RcdDate, with a relative value of 0. Its price becomes the
                            ' fixed denominator for the whole curve.
                            If x1 = 0 Then
                                dbArray_DateValue(x1) = Get_DateLastWorkingDay(StartDatePicker.Value.AddDays(-1), Globalization.CultureInfo.CurrentCulture, WorkingDayType.Standard).ToOADate
                                dbArray_RelatifDiff(0) = 0
                                dbPreviousDateValue = 0
                                dbPreviousAsset = dbCurrentValue
                            Else
                                dbArray_DateValue(x1) = CDate(oDR_FoundTrend(x1).Item(XTSMT_RcdDate)).ToOADate
                                ' Each step adds the change divided by the first price, so the sum
                                ' works out to (current - first) / first. Example: prices 100,
                                ' 110, 99 give 0, 0.10, then 0.10 + (99 - 110) / 100 = -0.01. A
                                ' first price of 0 makes the later points infinite or NaN.
                                dbArray_RelatifDiff(x1) = dbPreviousDateValue + (dbCurrentValue - dbPreviousBaseIndice) / dbPreviousAsset
                            End If

                            dbPreviousBaseIndice = dbCurrentValue
                            dbPreviousDateValue = dbArray_RelatifDiff(x1)

                        Next

                        ' Securities with fewer than two trend rows produce no curve and do not
                        ' affect the date bounds.
                        If oDR_FoundTrend.Length > 1 Then

                            Dim oColor As Drawing.Color

                            ' couleur déjà affectée à cette valeur ?
                            If slColorSecurity.ContainsKey(CInt(astIdListSecuritySelected(x))) Then
                                ' déjà affecté
                                oColor = DirectCast(slColorSecurity(CInt(astIdListSecuritySelected(x))), System.Drawing.Color)
                            Else
                                Dim iColorRangeMin As Integer = 0
                                Dim iColorRangeMax As Integer = 200

                                ' couleurs plus claires si le fond est foncé
                                If ColorGraphBackChart.GetBrightness() < 0.75 Then
                                    iColorRangeMin = 50
                                    iColorRangeMax = 256
                                End If

                                Dim iRed As Integer = oRandomColorSecurity.Next(iColorRangeMin, iColorRangeMax)
                                Dim iGreen As Integer = oRandomColorSecurity.Next(iColorRangeMin, iColorRangeMax)
                                Dim iBlue As Integer = oRandomColorSecurity.Next(iColorRangeMin, iColorRangeMax)

                                oColor = Drawing.Color.FromArgb(iRed, iGreen, iBlue)
                                slColorSecurity.Add(CInt(astIdListSecuritySelected(x)), oColor)
                            End If

                            ' on peu mettre un indice d'une autre valeur avec son propre nom
                            Dim stGraphTitle As String
                            Dim iCurveWidth As Integer
                            ' Ordinary securities take their title from the tree node keyed by
                            ' their id. The reference index instead uses the combo text, a width
                            ' of 2 and the selection line colour.
                            If iIdIndiceRef <> CInt(astIdListSecuritySelected(x)) Then
                                stGraphTitle = oTre_Security.Nodes(iIdListSecurity.ToString).Nodes(astIdListSecuritySelected(x)).Text
                                iCurveWidth = 1

                            Else
                                stGraphTitle = ReferenceIndexCombo.Text
                                iCurveWidth = 2
                                ' on change aims la couleur de l'indice blanc par défaut... testé sur des graph fonçés
                                oColor = ColorGraphLineSelect
                            End If

                            Dim oCurve As LineItem = oGraphPane.AddCurve(stGraphTitle, _
                                                    dbArray_DateValue, dbArray_RelatifDiff, _
                                                    oColor, SymbolType.None)

                            oCurve.Line.Width = iCurveWidth

                            ' Every curve starts at the same baseline date, so the minimum only
                            ' changes on the first drawn curve. The maximum follows the latest
                            ' last date.
                            If dbArray_DateValue(0) < dbCurve_RelativeMinValue Then
                                dbCurve_RelativeMinValue = dbArray_DateValue(0)
                            End If

                            If dbArray_DateValue(dbArray_DateValue.Length - 1) > dbCurve_RelativeMaxValue Then
                                dbCurve_RelativeMaxValue = dbArray_DateValue(dbArray_DateValue.Length - 1)
                            End If
                        End If

                    Next

                    ' affichage des valeurs au survol selon le paramétrage
                    TrendChart.IsShowPointValues = GetXml_KeyBoolean(XmlDocReference, XmlKeyPointTT_ModTrend, PS_DllFile)

                    ' on met la config de base si des courbes ont été ajoutées
                    If oGraphPane.CurveList.Count > 0 Then
                        With oGraphPane
                            .Legend.IsVisible = False
                            .Title.IsVisible = False

                            ' cacher bord
                            .Border.IsVisible = False
                            ' voir si le BORDER DU FOND est visible
                            .Chart.Border.IsVisible = True

                            ' pas de redimensionnement des polices avec la fenetre.
                            .IsFontsScaled = False

                            ' paramétre de l'axe X
                            With .XAxis
                                .Type = AxisType.Date
                                .MinorTic.IsOpposite = False
                                .MinorTic.IsInside = False
                                .MinorTic.IsOutside = False
                                .Scale.FontSpec.IsBold = False
                                .Scale.FontSpec.Angle = 0
                                .Scale.IsPreventLabelOverlap = True
                                ' The X axis starts one day before the earliest plotted date.
                                .Scale.Min = dbCurve_RelativeMinValue - 1

                                ' marge de 2% sur l'étendue des dates
                                Dim iCurveMax As Integer = CInt((dbCurve_RelativeMaxValue - dbCurve_RelativeMinValue) * 1.02)
                                If iCurveMax <= dbCurve_RelativeMaxValue - dbCurve_RelativeMinValue Then
                                    .Scale.Max = dbCurve_RelativeMaxValue + 1
                                Else
                                    .Scale.Max = dbCurve_RelativeMinValue + (iCurveMax)
                                End If

                            End With

                            ' param de l'axe Y
                            With .YAxis
                                ' voir si l'axe du fond est visible
                                .IsVisible = True

                                .MinorTic.IsOpposite = True
                                .MajorTic.IsOpposite = True
                                .Scale.FontSpec.IsBold = False

                                ' Both Y axes scale automatically to the relative values. Mag = 0
                                ' keeps the labels from being scaled by a power of ten.
                                .Scale.MaxAuto = True
                                .Scale.MinAuto = True

                                .Scale.Mag = 0
                            End With

                            ' param de l'axe Y2
                            With .Y2Axis
                                ' voir si l'axe du fond est visible
                                .IsVisible = True
                                .MinorTic.IsOpposite = True
                                .MajorTic.IsOpposite = True
                                .Scale.FontSpec.IsBold = False
                                .MajorGrid.IsVisible = True
                                .MajorGrid.DashOn = 1
                                .MajorGrid.DashOff = 1

                                .Scale.MaxAuto = True
                                .Scale.MinAuto = True

                                .Scale.Mag = 0
                            End With

                        End With

                        ' The shared pane style is applied after the settings above, so it has the
                        ' final say on anything they both set.
                        ApplyGraphPaneStyle(oGraphPane)

                        ' The tag holds the plotted date bounds. UpdateParameterLine uses them as
                        ' the X ends of the rate line.
                        Dim oGraphTag As New GraphTag

                        With oGraphTag
                            .oGraphType = GraphType.SecurityTrend
                            .dbMin = dbCurve_RelativeMinValue
                            .dbMax = dbCurve_RelativeMaxValue
                        End With

                        TrendChart.Tag = oGraphTag

                    Else
                        ' When no curve was drawn, TrendChart.Tag keeps whatever value it held
                        ' before this refresh.
                        Graph_PurgeGraph(oGraphPane)
                    End If
                Else
                    Graph_PurgeGraph(oGraphPane)
                End If

                ' on fait un zoom tout pour mettre en place les limites min et max
                oToolGraph.Graph_ZoomEvent(TrendChart, True)

                ' ajout de la ligne de pente si elle doit exister
                Call Me.UpdateParameterLine(Nothing, Nothing)

                ' purge du tableau
                Dim stMess As String = String.Empty
                Dim stTitle As String = String.Empty

                ' The engine's list purge is called with empty message and title strings.
                Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PS_PluginName), PS_NameSpace, PS_EnginePurgeList_AddOnly, New Object() {PS_ValueForSQLWhereClause_NameOfConstant, stMess, stTitle})

                ' fin du chargement
                Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PS_PluginName), PS_NameSpace, PS_EngineLoadFinish, New Object() {True})

                ' The update-needed flag is cleared only when the rebuild finishes without an
                ' exception.
                bNeedUpdateModTrendGraph = False

            Else
                Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PS_PluginName), PS_NameSpace, PS_EngineLoadFinish, New Object() {PS_EngineLoadFinish_ModeCanceled})
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, PS_DllFile, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Création ou suppression de la droite de trend d'indexation
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UpdateParameterLine(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not bGlobalInProgress Then
                ' Only the first pane is used, which is the single pane RefreshGraph creates.
                Dim oGraphPaneMain As GraphPane = TrendChart.MasterPane(0)

                If oGraphPaneMain IsNot Nothing Then
                    ' suppression des graph objs existant
                    Dim oGraphObjTag As GraphObjTag

                    ' The upper bound is computed once, but items are removed inside the loop. The
                    ' z < Count guard prevents an index past the end, and z -= 1 re-checks the
                    ' slot that now holds the next object. Example: with [parameter line, B], the
                    ' line at 0 is removed, z becomes -1, and the next pass checks B at 0.
                    For z As Integer = 0 To oGraphPaneMain.GraphObjList.Count - 1
                        If z < oGraphPaneMain.GraphObjList.Count Then
                            oGraphObjTag = DirectCast(oGraphPaneMain.GraphObjList(z).Tag, GraphObjTag)

                            If oGraphObjTag.bCreatedByUser = True AndAlso _
                                oGraphObjTag.bCreatedByParameters = True AndAlso _
                                oGraphObjTag.stName = GraphObjectCreatedByParameter Then

                                ' on enleve l'objet ajouté par les paramétres
                                oGraphPaneMain.GraphObjList.Remove(oGraphPaneMain.GraphObjList.Item(z))
                                z -= 1
                            End If
                        End If
                    Next

                    ' A rate of 0 only removes the old parameter line and draws no new one.
                    If RateSpin.Value <> 0 Then
                        ' récup des limites du graphique grâce au TAG
                        Dim oGraphTag As GraphTag = DirectCast(TrendChart.Tag, GraphTag)

                        ' Draws only when the tagged bounds are neither the
                        ' Double.MaxValue/MinValue pair nor both zero.
                        If oGraphTag.dbMin <> Double.MaxValue AndAlso oGraphTag.dbMax <> Double.MinValue Then
                            If oGraphTag.dbMin <> 0 OrElse oGraphTag.dbMax <> 0 Then
                                Dim astArrayXValue(1) As Double

                                astArrayXValue(0) = oGraphTag.dbMin
                                astArrayXValue(1) = oGraphTag.dbMax

                                Dim astArrayYValue(1) As Double
                                astArrayYValue(0) = 0
                                ' The end height is the rate as a fraction times the number of
                                ' years in the date span (days / 365.25), on the same scale as the
                                ' curves. Example: a rate of 5 over 730.5 days gives 0.05 × 2 =
                                ' 0.10, that is +10%.
                                astArrayYValue(1) = (CDbl(RateSpin.Value / 100)) * ((astArrayXValue(1) - astArrayXValue(0)) / 365.25)

                                Dim oGraphObjTag2 As New GraphObjTag
                                With oGraphObjTag2
                                    .oGraphObject = GraphObject.Line
                                    .bCreatedByUser = True
                                    .bCreatedByParameters = True
                                    .bShowCursorSelection = False
                                    .stName = GraphObjectCreatedByParameter
                                End With

                                ' The line runs from (min date, 0) to (max date, computed value)
                                ' in axis scale coordinates and is drawn behind everything. Its
                                ' tag fields and name let the next call find and remove it.
                                Dim oLineObject As New LineObj(astArrayXValue(0), astArrayYValue(0), astArrayXValue(1), astArrayYValue(1))
                                With oLineObject
                                    .Location.CoordinateFrame = CoordType.AxisXYScale
                                    .Location.X = astArrayXValue(0)
                                    .Location.Y = astArrayYValue(0)
                                    .Line.Width = 1
                                    .Line.Color = ColorGraphLineSelect
                                    .Tag = oGraphObjTag2
                                    .ZOrder = ZOrder.H_BehindAll
                                End With

                                oGraphPaneMain.GraphObjList.Add(oLineObject)
                            End If
                        End If
                    End If

                    ' Repaints the chart whether or not a line was added, so a removed line also
                    ' disappears from the screen.
                    TrendChart.Invalidate()
                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, PS_DllFile, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' KeyPress handler that passes the event to the shared decimal-separator helper for numeric
    ''' inputs.
    ''' </summary>
    Private Sub OnKeyDecimalSeparator(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    ''' <summary>
    ''' KeyDown handler that passes the key event to the shared helper that turns Enter into a tab
    ''' move.
    ''' </summary>
    Private Sub OnKeyEnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call NUD_KeyEnterToTab(e)
    End Sub
#End Region

End Class
