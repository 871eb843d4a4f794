' Shared display and text helpers of the main plug-ins (first needed by 012_MainAccountBook, also used by 014-017,
' 022, 026): amounts coloured by their sign, separator lines, link cells, operator filters, SQL and text helpers.
Imports System.Globalization

Partial Public Module BddMod

    ''' <summary>How two SQL conditions are joined (Get_ListFilter).</summary>
    Public Enum FilterType
        AND_FILTER
        OR_FILTER
        OnlyFilterIn
    End Enum

    ''' <summary>The colour of an amount: credit when positive, debit when negative, zero otherwise.</summary>
    Private Function Get_AmountColor(ByVal dcValue As Decimal) As Color
        If dcValue > 0 Then Return GesFineColor.ColorTextCredit
        If dcValue < 0 Then Return GesFineColor.ColorTextDebit
        Return GesFineColor.ColorTextZero
    End Function

    ''' <summary>Writes the amount dcValue (iNbDecimalMax digits) in the cell (iRow, iColumn) of oDGV, in the colour of its sign.</summary>
    Public Sub DGV_CellForecolor(ByVal oDGV As DataGridView, ByVal iRow As Integer, ByVal iColumn As Integer, ByVal dcValue As Decimal, ByVal iNbDecimalMax As Integer)
        If oDGV Is Nothing OrElse iRow < 0 OrElse iRow >= oDGV.RowCount OrElse iColumn < 0 OrElse iColumn >= oDGV.ColumnCount Then Return
        Dim oCell As DataGridViewCell = oDGV.Rows(iRow).Cells(iColumn)
        oCell.Value = FormatNumber_Transaction(dcValue, iNbDecimalMax, iNbDecimalMax, True, False)
        oCell.Style.ForeColor = Get_AmountColor(dcValue)
    End Sub

    ''' <summary>Writes the amount dcValue (iNbDecimalMax digits) in oTextBox, in the colour of its sign.</summary>
    Public Sub TB_Forecolor(ByVal oTextBox As Control, ByVal dcValue As Decimal, ByVal iNbDecimalMax As Integer)
        If oTextBox Is Nothing Then Return
        oTextBox.Text = FormatNumber_Transaction(dcValue, iNbDecimalMax, iNbDecimalMax, True, False)
        oTextBox.ForeColor = Get_AmountColor(dcValue)
    End Sub

    ''' <summary>Draws in oPanel one horizontal separator line at each height of aiTop, from iLeft to iRight.</summary>
    Public Sub Add_ShapeLine(ByVal oForm As Form, ByVal oPanel As Control, ByVal aiTop As Integer(), ByVal iLeft As Integer, ByVal iRight As Integer)
        If oPanel Is Nothing OrElse aiTop Is Nothing Then Return
        For Each iTop As Integer In aiTop
            Dim oLine As New Label With {.AutoSize = False, .BorderStyle = BorderStyle.Fixed3D, .Height = 2, .Width = Math.Max(1, iRight - iLeft), .Location = New Point(iLeft, iTop), .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right}
            oPanel.Controls.Add(oLine)
        Next
    End Sub

    ''' <summary>The look of a synthesis grid: read only, no row header, no new row.</summary>
    Public Sub Presentation_DGVSynthesis(ByVal oDGV As DataGridView)
        If oDGV Is Nothing Then Return
        Presentation_DGVReadOnly(oDGV)
        oDGV.RowHeadersVisible = False
        oDGV.AllowUserToAddRows = False
    End Sub

    ''' <summary>Opens the document or web address of the cell (iRow, iColumn); a relative path is taken in the account's document folder.</summary>
    Public Sub DGV_CellOpenLink(ByVal oAccount As AccountHolder, ByVal oDGV As DataGridView, ByVal iRow As Integer, ByVal iColumn As Integer)
        If oDGV Is Nothing OrElse iRow < 0 OrElse iColumn < 0 Then Return
        Dim oValue As Object = oDGV.Rows(iRow).Cells(iColumn).Value
        If oValue Is Nothing OrElse IsDBNull(oValue) OrElse TypeOf oValue Is Image Then Return
        Dim stLink As String = oValue.ToString.Trim
        If stLink = String.Empty Then Return
        If Not stLink.Contains("://") AndAlso Not IO.Path.IsPathRooted(stLink) AndAlso Not String.IsNullOrEmpty(oAccount.stDocDirectoryDecrypted) Then stLink = IO.Path.Combine(oAccount.stDocDirectoryDecrypted, stLink)
        Try
            Process.Start(stLink)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & stLink, oRM.GetString("G_RM_MsgBox_Title_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>The hand cursor over the cells of the column iColumnLink (a link), the default one elsewhere.</summary>
    Public Sub DGV_CellMouseEnterCursorHand(ByVal oDGV As DataGridView, ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iColumnLink As Integer)
        If oDGV Is Nothing Then Return
        oDGV.Cursor = If(iRow >= 0 AndAlso iColumn = iColumnLink, Cursors.Hand, Cursors.Default)
    End Sub

    ''' <summary>Back to the default cursor when the mouse leaves a cell.</summary>
    Public Sub DGV_CellMouseEnterCursorDefault(ByVal oDGV As DataGridView, ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iColumnLink As Integer)
        If oDGV Is Nothing Then Return
        oDGV.Cursor = Cursors.Default
    End Sub

    ''' <summary>The comparison operators of an amount filter (an empty item first: no filter).</summary>
    Private ReadOnly aOperators As String() = {String.Empty, "=", "<>", "<", "<=", ">", ">="}

    ''' <summary>
    ''' Fills the operator combo oOperator (=, <>, <, <=, >, >=; empty: no filter) and the combo oJoin of the second
    ''' condition (empty, AND, OR), iIndex1 / iIndex2 selected.
    ''' </summary>
    Public Sub Get_OperatorCombo(ByVal oOperator As ComboBox, ByVal oJoin As ComboBox, ByVal iIndex1 As Integer, ByVal iIndex2 As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            If oOperator IsNot Nothing Then
                oOperator.Items.Clear()
                oOperator.Items.AddRange(aOperators)
                oOperator.SelectedIndex = If(iIndex1 >= 0 AndAlso iIndex1 < oOperator.Items.Count, iIndex1, 0)
            End If
            If oJoin IsNot Nothing Then
                oJoin.Items.Clear()
                oJoin.Items.AddRange(New String() {String.Empty, "AND", "OR"})
                oJoin.SelectedIndex = If(iIndex2 >= 0 AndAlso iIndex2 < oJoin.Items.Count, iIndex2, 0)
            End If
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' The amount box of a filter (oNUD) is enabled only when an operator is chosen in one of the two combos. Called
    ''' with three amount boxes (012 F.ABM), what it should do is not known: nothing.
    ''' </summary>
    Public Sub Set_OperatorNUDDisplay(ByVal oOperator1 As Control, ByVal oOperator2 As Control, ByVal oNUD As Control)
        If oNUD Is Nothing OrElse Not (TypeOf oOperator1 Is ComboBox OrElse TypeOf oOperator2 Is ComboBox) Then Return
        oNUD.Enabled = (TypeOf oOperator1 Is ComboBox AndAlso CType(oOperator1, ComboBox).SelectedIndex > 0) OrElse (TypeOf oOperator2 Is ComboBox AndAlso CType(oOperator2, ComboBox).SelectedIndex > 0)
    End Sub

    ''' <summary>
    ''' The SQL condition "stColumn op1 value1 [AND/OR stColumn op2 value2]" of an amount filter (the absolute value of
    ''' the column when bAbsolute); String.Empty when no operator is chosen.
    ''' </summary>
    Public Function Get_OperatorCondition(ByVal stOperator1 As String, ByVal dcValue1 As Decimal, ByVal stJoinOrOperator2 As String, ByVal dcValue2 As Decimal, ByVal stColumn As String, ByVal bAbsolute As Boolean) As String
        Dim stCol As String = If(bAbsolute, "ABS(" & stColumn & ")", stColumn)
        If String.IsNullOrEmpty(stOperator1) OrElse Array.IndexOf(aOperators, stOperator1) <= 0 Then Return String.Empty
        Dim stResult As String = stCol & " " & stOperator1 & " " & dcValue1.ToString(CultureInfo.InvariantCulture)
        If Array.IndexOf(aOperators, stJoinOrOperator2) > 0 Then
            stResult = "(" & stResult & " AND " & stCol & " " & stJoinOrOperator2 & " " & dcValue2.ToString(CultureInfo.InvariantCulture) & ")"
        End If
        Return stResult
    End Function

    ''' <summary>Joins two conditions with AND or OR; either may be empty.</summary>
    Public Function Get_ListFilter(ByVal stCondition1 As String, ByVal stCondition2 As String, ByVal eFilter As FilterType) As String
        If String.IsNullOrEmpty(stCondition1) OrElse stCondition1 = "NULL" Then Return If(stCondition2, String.Empty)
        If String.IsNullOrEmpty(stCondition2) Then Return stCondition1
        If eFilter = FilterType.OnlyFilterIn Then Return String.Join(",", Array.FindAll(stCondition1.Split(","c), Function(st) Array.IndexOf(stCondition2.Split(","c), st) >= 0))
        Return "(" & stCondition1 & If(eFilter = FilterType.OR_FILTER, " OR ", " AND ") & stCondition2 & ")"
    End Function

    ''' <summary>Fills oComboBox with (all,) yes and no; iIndex selected.</summary>
    Public Sub Get_YesNoCombo(ByVal oComboBox As ComboBox, ByVal bWithAll As Boolean, ByVal iIndex As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.Items.Clear()
            If bWithAll Then oComboBox.Items.Add(String.Empty)
            oComboBox.Items.Add(oRM.GetString("G_Yes"))
            oComboBox.Items.Add(oRM.GetString("G_No"))
            oComboBox.SelectedIndex = If(iIndex >= 0 AndAlso iIndex < oComboBox.Items.Count, iIndex, 0)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>The date a search refers to: the date of the operation (0) or its value date (1); iIndex selected.</summary>
    Public Sub Get_DateReferenceCombo(ByVal oComboBox As ComboBox, ByVal iIndex As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.Items.Clear()
            oComboBox.Items.Add(oRM.GetString("DateReference_Real"))
            oComboBox.Items.Add(oRM.GetString("DateReference_Value"))
            oComboBox.SelectedIndex = If(iIndex >= 0 AndAlso iIndex < oComboBox.Items.Count, iIndex, 0)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>iNb tabulations.</summary>
    Public Function vbTabEx(ByVal iNb As Integer) As String
        Return New String(ControlChars.Tab, Math.Max(0, iNb))
    End Function

    ''' <summary>True when stValue is a number in the current culture.</summary>
    Public Function IsNumericEx(ByVal stValue As String) As Boolean
        Dim dcValue As Decimal
        Return Decimal.TryParse(stValue, NumberStyles.Number, CultureInfo.CurrentCulture, dcValue)
    End Function

    ''' <summary>True when stValue is a whole number that fits a Long.</summary>
    Public Function IsLongEx(ByVal stValue As String) As Boolean
        Dim lValue As Long
        Return Long.TryParse(stValue, NumberStyles.Integer, CultureInfo.CurrentCulture, lValue)
    End Function

    ''' <summary>A text put in a LIKE pattern of a DataTable filter: its wildcards and brackets taken as they are.</summary>
    Public Function SQLLikeSecure(ByVal stText As String) As String
        If stText Is Nothing Then Return String.Empty
        Dim oResult As New Text.StringBuilder
        For Each c As Char In stText
            If c = "*"c OrElse c = "%"c OrElse c = "["c OrElse c = "]"c Then oResult.Append("[" & c & "]") Else oResult.Append(c)
        Next
        Return oResult.ToString
    End Function

    ''' <summary>
    ''' ZedGraph's FindNearestObject with a graphics of oGraph made for the look-up and released after it (the graphs'
    ''' hover and click handlers: 016, 017, 030, 040).
    ''' </summary>
    Public Function Graph_FindNearestObject(ByVal oGraph As ZedGraph.ZedGraphControl, ByVal oGraphPane As ZedGraph.GraphPane, ByVal oPointPane As PointF, ByRef oGraphObj As Object, Optional ByRef iIndex As Integer = 0) As Boolean
        Using oGraphics As Graphics = oGraph.CreateGraphics
            Return oGraphPane.FindNearestObject(oPointPane, oGraphics, oGraphObj, iIndex)
        End Using
    End Function

End Module
