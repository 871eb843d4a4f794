Imports System.Globalization

' Texts several parts build for their SQL and their displays: the time of a date as the database holds it,
' the values of rows as an SQL list, texts padded to one width.
Partial Public Module BddMod

    ''' <summary>The text of a date and time as the database holds it (yyyy-MM-dd HH:mm:ss, sortable).</summary>
    Public Function FormatDate_TimeToBdd(ByVal dDate As Date) As String
        Return dDate.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The values of the column stColumn of the rows as a list for SQL "IN (...)" (String.Empty without
    ''' values); bText puts each value in quotes.
    ''' </summary>
    Public Function Get_SQLWhereFromDataRow(ByVal stColumn As String, ByVal oRows As DataRow(), ByVal bText As Boolean) As String
        Dim oValues As New List(Of String)
        For Each oRow As DataRow In oRows
            If oRow.RowState = DataRowState.Deleted OrElse IsDBNull(oRow(stColumn)) Then Continue For
            oValues.Add(If(bText, "'" & SQLQuoteSecure(oRow(stColumn).ToString) & "'", Convert.ToString(oRow(stColumn), CultureInfo.InvariantCulture)))
        Next
        Return String.Join(",", oValues)
    End Function

    ''' <summary>
    ''' Pads the texts to the width of the widest (numbers, bNumeric, on the left so that they line up on the
    ''' right; texts on the right) and returns that width. The second flag changes nothing here. No texts
    ''' (Nothing, as 030 hands when no security is held): 0.
    ''' </summary>
    Public Function PadnTextOrNumeric(ByRef astTexts As String(), ByVal bNumeric As Boolean, ByVal bOption As Boolean) As Integer
        Dim iWidth As Integer = 0
        If astTexts Is Nothing Then Return 0
        For Each stText As String In astTexts
            iWidth = Math.Max(iWidth, If(stText, String.Empty).Length)
        Next
        For i As Integer = 0 To astTexts.Length - 1
            astTexts(i) = If(bNumeric, If(astTexts(i), String.Empty).PadLeft(iWidth), If(astTexts(i), String.Empty).PadRight(iWidth))
        Next
        Return iWidth
    End Function

End Module
