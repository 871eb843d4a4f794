Imports System.Globalization

' The display order of the items of a list (holders, accounts, loans, rules...): each row of the database table
' stTable holds its place in the column stSortColumn. The caller has loaded the rows of the list, in their order,
' into the table stTableDataset of oDataSetMain; these subs move one row (or close the gap of a deleted one) and
' write the places 1, 2, 3... back. bShowError / bLog are handed to ExecuteSQLNonQuery.
Partial Public Module BddMod

    ''' <summary>Moves the row iId (column stIdColumn) one place up, before the row above it.</summary>
    Public Sub Set_SortUp(ByVal iId As Integer, ByVal stIdColumn As String, ByVal iIdParent As Integer, ByVal stParentColumn As String, ByVal stSortColumn As String, ByVal stTable As String, ByVal stTableDataset As String, Optional ByVal bShowError As Boolean = True, Optional ByVal bLog As Boolean = True, Optional ByVal iIdOther As Integer = 0, Optional ByVal iSortOther As Integer = 0)
        Set_SortMove(iId, stIdColumn, iIdParent, stParentColumn, stSortColumn, stTable, stTableDataset, bShowError, bLog, -1)
    End Sub

    ''' <summary>Moves the row iId one place down, after the row below it.</summary>
    Public Sub Set_SortDown(ByVal iId As Integer, ByVal stIdColumn As String, ByVal iIdParent As Integer, ByVal stParentColumn As String, ByVal stSortColumn As String, ByVal stTable As String, ByVal stTableDataset As String, Optional ByVal bShowError As Boolean = True, Optional ByVal bLog As Boolean = True, Optional ByVal iIdOther As Integer = 0, Optional ByVal iSortOther As Integer = 0)
        Set_SortMove(iId, stIdColumn, iIdParent, stParentColumn, stSortColumn, stTable, stTableDataset, bShowError, bLog, 1)
    End Sub

    ''' <summary>Moves the row iId to the first place.</summary>
    Public Sub Set_SortFirst(ByVal iId As Integer, ByVal stIdColumn As String, ByVal iIdParent As Integer, ByVal stParentColumn As String, ByVal stSortColumn As String, ByVal stTable As String, ByVal stTableDataset As String, Optional ByVal bShowError As Boolean = True, Optional ByVal bLog As Boolean = True)
        Set_SortMove(iId, stIdColumn, iIdParent, stParentColumn, stSortColumn, stTable, stTableDataset, bShowError, bLog, Integer.MinValue)
    End Sub

    ''' <summary>Moves the row iId to the last place.</summary>
    Public Sub Set_SortLast(ByVal iId As Integer, ByVal stIdColumn As String, ByVal iIdParent As Integer, ByVal stParentColumn As String, ByVal stSortColumn As String, ByVal stTable As String, ByVal stTableDataset As String, Optional ByVal bShowError As Boolean = True, Optional ByVal bLog As Boolean = True)
        Set_SortMove(iId, stIdColumn, iIdParent, stParentColumn, stSortColumn, stTable, stTableDataset, bShowError, bLog, Integer.MaxValue)
    End Sub

    ''' <summary>After a row was deleted: the rows left (loaded in stTableDataset, without the deleted one) get the places 1, 2, 3...</summary>
    Public Sub Set_SortDelete(ByVal stSortColumn As String, ByVal iIdParent As Integer, ByVal stParentColumn As String, ByVal stTable As String, ByVal stTableDataset As String, Optional ByVal bShowError As Boolean = True, Optional ByVal bLog As Boolean = True)
        Dim oRows As List(Of DataRow) = Get_SortRows(stTableDataset)
        If oRows Is Nothing OrElse oRows.Count = 0 Then Exit Sub
        Dim stIdColumn As String = Get_SortIdColumn(oRows(0).Table)
        If stIdColumn Is Nothing Then Exit Sub
        Set_SortWrite(oRows, stIdColumn, iIdParent, stParentColumn, stSortColumn, stTable, bShowError, bLog)
    End Sub

    ''' <summary>iShift: -1 / +1 one place, Integer.MinValue / MaxValue the first / last place.</summary>
    Private Sub Set_SortMove(ByVal iId As Integer, ByVal stIdColumn As String, ByVal iIdParent As Integer, ByVal stParentColumn As String, ByVal stSortColumn As String, ByVal stTable As String, ByVal stTableDataset As String, ByVal bShowError As Boolean, ByVal bLog As Boolean, ByVal iShift As Integer)
        Dim oRows As List(Of DataRow) = Get_SortRows(stTableDataset)
        If oRows Is Nothing Then Exit Sub
        Dim iIndex As Integer = oRows.FindIndex(Function(r) Convert.ToInt32(r(stIdColumn), CultureInfo.InvariantCulture) = iId)
        If iIndex < 0 Then Exit Sub
        Dim oRow As DataRow = oRows(iIndex)
        Dim iNewIndex As Integer
        Select Case iShift
            Case Integer.MinValue : iNewIndex = 0
            Case Integer.MaxValue : iNewIndex = oRows.Count - 1
            Case Else : iNewIndex = Math.Max(0, Math.Min(oRows.Count - 1, iIndex + iShift))
        End Select
        oRows.RemoveAt(iIndex)
        oRows.Insert(iNewIndex, oRow)
        Set_SortWrite(oRows, stIdColumn, iIdParent, stParentColumn, stSortColumn, stTable, bShowError, bLog)
    End Sub

    ''' <summary>The rows of the data set table in their order (the deleted ones left out); Nothing when there is no such table.</summary>
    Private Function Get_SortRows(ByVal stTableDataset As String) As List(Of DataRow)
        If Not oDataSetMain.Tables.Contains(stTableDataset) Then Return Nothing
        Dim oRows As New List(Of DataRow)
        For Each oRow As DataRow In oDataSetMain.Tables(stTableDataset).Rows
            If oRow.RowState <> DataRowState.Deleted Then oRows.Add(oRow)
        Next
        Return oRows
    End Function

    ''' <summary>The id column of a loaded table: its primary key.</summary>
    Private Function Get_SortIdColumn(ByVal oTable As DataTable) As String
        If oTable.PrimaryKey.Length = 1 Then Return oTable.PrimaryKey(0).ColumnName
        Return Nothing
    End Function

    ''' <summary>Writes the places 1, 2, 3... of the rows (in the order of the list) where they changed, in one transaction.</summary>
    Private Sub Set_SortWrite(ByVal oRows As List(Of DataRow), ByVal stIdColumn As String, ByVal iIdParent As Integer, ByVal stParentColumn As String, ByVal stSortColumn As String, ByVal stTable As String, ByVal bShowError As Boolean, ByVal bLog As Boolean)
        Dim bHasSort As Boolean = oRows.Count > 0 AndAlso oRows(0).Table.Columns.Contains(stSortColumn)
        Dim oSql As New Text.StringBuilder
        Dim oParameters As New ParametersSQL
        Dim stWhereParent As String = If(String.IsNullOrEmpty(stParentColumn), String.Empty, " AND " & stParentColumn & " = @Parent")
        If stWhereParent <> String.Empty Then oParameters.Add("@Parent", iIdParent, DbType.Int32)
        For i As Integer = 0 To oRows.Count - 1
            If bHasSort AndAlso Not IsDBNull(oRows(i)(stSortColumn)) AndAlso Convert.ToInt32(oRows(i)(stSortColumn), CultureInfo.InvariantCulture) = i + 1 Then Continue For
            oSql.Append("UPDATE " & stTable & " SET " & stSortColumn & " = @Sort" & i & " WHERE " & stIdColumn & " = @Id" & i & stWhereParent & ";")
            oParameters.Add("@Sort" & i, i + 1, DbType.Int32)
            oParameters.Add("@Id" & i, oRows(i)(stIdColumn), DbType.Int32)
            If bHasSort Then oRows(i)(stSortColumn) = i + 1
        Next
        If oSql.Length > 0 Then ExecuteSQLNonQuery(oSql.ToString, oConnection, bShowError, bLog, True, oParameters, String.Empty)
        If bHasSort Then oRows(0).Table.AcceptChanges()
    End Sub

End Module
