Imports System.Globalization

' Members of BddMod that the graph tool (040_ToolGraph) uses and no other part does.
Partial Public Module BddMod

    ''' <summary>The caption of the graph tool's error messages.</summary>
    Public Const stError As String = "Error"

    ''' <summary>The trading-system plug-in, opened on a click on a trading-system object of a graph.</summary>
    Public Const stPluginTradingSystem As String = "MainSecurityTS"

    ' Names of the curves the graph tool looks for (label or Tag of the curve).
    Public Const stSecurityClose As String = "Close"
    Public Const stAllTSIn As String = "AllTSIn"

    ' Texts of the status line and of the crosshair caption ("value  on  date").
    Public Const stOn As String = "on"
    Public Const stOnDate As String = "on"

    ' Question asked before a reload wipes the objects drawn by hand: keys of oRM, and the caption.
    Public Const stLoadObjectOverwritten As String = "stLoadObjectOverwritten"
    Public Const stContinue As String = "stContinue"
    Public Const stLoadTitle As String = "GesFine"

    ' Date formats of the X axis, by zoom level.
    Public Const stDDMMMM As String = "dd MMMM"
    Public Const stMMMMyyyy As String = "MMMM yyyy"
    Public Const styyyy As String = "yyyy"

    ' Number formats of the Y axis: plain numbers, or percents ("P" followed by the number of decimals).
    Public Const stGraphYAxisFormatNombre As String = "g"
    Public Const stGraphYAxisFormatPourcent As String = "P"
    Public Const stGraphYAxisPercent As String = "P0"
    Public Const stGraphYAxisInPercentFormat As String = "P2"

    ' Name prefixes of the objects drawn from parameters (trading systems, alerts, crossings); the
    ' number after the prefix is the key of the object in the GraphTag dictionaries.
    Public Const stGraphTSHorizontalPrefix As String = "TSHorizontal_"
    Public Const stGraphSupportActionPrefix As String = "SupportAction_"
    Public Const stGraphAlertPrefix As String = "Alert_"
    Public Const stGraphDetectionPrefix As String = "Detection_"
    Public Const stGraphCrossingPrefix As String = "Crossing_"
    Public Const stGraphTSSupportActionGroupOpen As String = "TSSupportActionGroup_"

    ' Helpers the graph tool shares with other parts (004, 012, 015, 017, 018, 022).

    ''' <summary>True when both are True (the first value, or False when the second is False).</summary>
    Public Function Get_BooleanOrFalse(ByVal bValue As Boolean, ByVal bCondition As Boolean) As Boolean
        Return bValue AndAlso bCondition
    End Function

    ''' <summary>
    ''' The number of decimals that shows iNbDigit significant digits of the value: 2 for 123.456 with 5 digits,
    ''' 7 for 0.0012345 with 5, 0 for 0 or when the integer part has iNbDigit digits or more.
    ''' </summary>
    Public Function NbDecimalDigitSignificant(ByVal decValue As Decimal, ByVal iNbDigit As Integer) As Integer
        If decValue = 0 Then Return 0
        Dim iIntegerDigits As Integer = CInt(Math.Floor(Math.Log10(Math.Abs(CDbl(decValue))))) + 1
        Return Math.Min(28, Math.Max(0, iNbDigit - iIntegerDigits))
    End Function

    ''' <summary>A value with iNbDecimal decimals and the group separator of the user's culture.</summary>
    Public Function FormatNumber_DigitDisplay(ByVal decValue As Decimal, ByVal iNbDecimal As Integer) As String
        Return decValue.ToString("N" & Math.Max(0, iNbDecimal).ToString(CultureInfo.InvariantCulture), CultureInfo.CurrentCulture)
    End Function

    ''' <summary>Removes the crosshair from a pane: every object that the user did not create.</summary>
    Public Sub Graph_Clear(ByVal oGraphPane As ZedGraph.GraphPane)
        Dim iGraphObj As Integer = 0
        While iGraphObj < oGraphPane.GraphObjList.Count
            Dim oTag As Object = oGraphPane.GraphObjList.Item(iGraphObj).Tag
            If oTag Is Nothing OrElse (TypeOf oTag Is GraphObjTag AndAlso CType(oTag, GraphObjTag).bCreatedByUser = False) Then
                oGraphPane.GraphObjList.RemoveAt(iGraphObj)
            Else
                iGraphObj += 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Least-squares line y = slope * x + constant through the points. With fewer than two distinct X
    ''' values both results are NaN.
    ''' </summary>
    Public Sub LinearRegression(ByRef slope As Double, ByRef constant As Double, ByVal oPointPairList As ZedGraph.PointPairList)
        Dim dSumX, dSumY, dSumXY, dSumXX As Double
        Dim iCount As Integer = oPointPairList.Count
        For i As Integer = 0 To iCount - 1
            dSumX += oPointPairList.Item(i).X
            dSumY += oPointPairList.Item(i).Y
            dSumXY += oPointPairList.Item(i).X * oPointPairList.Item(i).Y
            dSumXX += oPointPairList.Item(i).X * oPointPairList.Item(i).X
        Next
        slope = (iCount * dSumXY - dSumX * dSumY) / (iCount * dSumXX - dSumX * dSumX)
        constant = (dSumY - slope * dSumX) / iCount
    End Sub

    ''' <summary>Number of decimals of the value once rounded to at most iDecimalMax decimals (0.25 gives 2).</summary>
    Public Function NbDecimalAfterComma(ByVal decValue As Decimal, ByVal iDecimalMax As Integer) As Integer
        Dim stValue As String = Math.Round(Math.Abs(decValue), iDecimalMax).ToString(CultureInfo.InvariantCulture)
        Dim iComma As Integer = stValue.IndexOf("."c)
        If iComma < 0 Then Return 0
        Return stValue.TrimEnd("0"c).Length - iComma - 1
    End Function

End Module
