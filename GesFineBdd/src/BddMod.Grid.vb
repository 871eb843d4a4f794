' The grid helpers that many parts call: selecting the line of an id, the line under a right click.
Partial Public Module BddMod

    ''' <summary>
    ''' Selects (and makes current) the line of oDGV whose cell in the column iColumn holds stId; with iFirstDisplayedRow
    ''' of 0 or more the grid scrolls back to that first line, else to the line found.
    ''' </summary>
    Public Sub DGV_SelectLineFromId(ByVal stId As String, ByVal iColumn As Integer, ByVal oDGV As DataGridView, ByVal iFirstDisplayedRow As Integer)
        oDGV.ClearSelection()
        For Each oRow As DataGridViewRow In oDGV.Rows
            If oRow.Cells(iColumn).Value IsNot Nothing AndAlso oRow.Cells(iColumn).Value.ToString = stId Then
                oRow.Selected = True
                Dim iVisible As Integer = If(oDGV.Columns(iColumn).Visible, iColumn, -1)
                If iVisible < 0 Then
                    For Each oColumn As DataGridViewColumn In oDGV.Columns
                        If oColumn.Visible Then iVisible = oColumn.Index : Exit For
                    Next
                End If
                If iVisible >= 0 Then oDGV.CurrentCell = oRow.Cells(iVisible)
                If iFirstDisplayedRow >= 0 AndAlso iFirstDisplayedRow < oDGV.RowCount Then
                    oDGV.FirstDisplayedScrollingRowIndex = iFirstDisplayedRow
                End If
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>A right click on a cell of oDGV selects that cell's line (the context menu then acts on it).</summary>
    Public Sub DGV_SelectMouseRight(ByVal oDGV As DataGridView, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim oHit As DataGridView.HitTestInfo = oDGV.HitTest(e.X, e.Y)
        If oHit.RowIndex < 0 OrElse oHit.ColumnIndex < 0 Then Exit Sub
        oDGV.ClearSelection()
        oDGV.CurrentCell = oDGV.Rows(oHit.RowIndex).Cells(oHit.ColumnIndex)
        oDGV.Rows(oHit.RowIndex).Selected = True
    End Sub

End Module
