' The combo cells of a grid (DataGridViewComboBoxCell on a table, with DisplayMember and ValueMember). Mono's combo
' cell converts neither way between the text it shows and its value: it shows the value, its editor starts on the
' first line of the list, and a choice sets the text chosen as the value (CellParsing is never raised). These
' handlers do both conversions; under .NET, where the cell does them itself, they change nothing.
Partial Public Module BddMod

    ''' <summary>Converts between text and value in the combo cells of oDGV (called before the grid's own CellValuePushed handler).</summary>
    Public Sub DGV_ComboCellConvert(ByVal oDGV As DataGridView)
        AddHandler oDGV.CellFormatting, AddressOf DGV_ComboCellFormatting
        AddHandler oDGV.EditingControlShowing, AddressOf DGV_ComboCellEditing
        AddHandler oDGV.CellValuePushed, AddressOf DGV_ComboCellPushed
        AddHandler oDGV.CellValueChanged, AddressOf DGV_ComboCellChanged
        AddHandler oDGV.UserAddedRow, AddressOf DGV_ComboCellRowAdded
        ' Mono: the form (container) makes its BindingContext when a control first asks for it, and its grids then bind
        ' again, which ends the edit in which the first combo editor asks for it: the grid asks for it now.
        Dim oContext As BindingContext = oDGV.BindingContext
    End Sub

    ' In the list of the combo cell, the value (bValue) or the text of the line whose text (bValue) or value is oValue.
    Private Function Get_ComboCellItem(ByVal oDGV As DataGridView, ByVal iRow As Integer, ByVal iColumn As Integer, ByVal oValue As Object, ByVal bValue As Boolean) As Object
        If iRow < 0 OrElse iColumn < 0 OrElse oValue Is Nothing Then Return Nothing
        Dim oCell As DataGridViewComboBoxCell = TryCast(oDGV.Rows(iRow).Cells(iColumn), DataGridViewComboBoxCell)
        If oCell Is Nothing Then Return Nothing
        ' A row that Mono adds from the grid's new row has cells without the list: the column's list.
        Dim oTable As DataTable = TryCast(If(oCell.DataSource, CType(oDGV.Columns(iColumn), DataGridViewComboBoxColumn).DataSource), DataTable)
        If oTable Is Nothing Then Return Nothing
        For Each oRow As DataRow In oTable.Rows
            If oRow(If(bValue, oCell.DisplayMember, oCell.ValueMember)).ToString() = oValue.ToString() Then Return oRow(If(bValue, oCell.ValueMember, oCell.DisplayMember))
        Next
        Return Nothing
    End Function

    ' The value of the text chosen; a value stays as it is.
    Private Function Get_ComboCellValue(ByVal oDGV As DataGridView, ByVal iRow As Integer, ByVal iColumn As Integer, ByVal oValue As Object) As Object
        If Get_ComboCellItem(oDGV, iRow, iColumn, oValue, False) IsNot Nothing Then Return oValue
        Dim oItem As Object = Get_ComboCellItem(oDGV, iRow, iColumn, oValue, True)
        Return If(oItem Is Nothing, oValue, oItem)
    End Function

    Private Sub DGV_ComboCellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        Dim oText As Object = Get_ComboCellItem(CType(sender, DataGridView), e.RowIndex, e.ColumnIndex, e.Value, False)
        If oText IsNot Nothing Then
            e.Value = oText.ToString()
            e.FormattingApplied = True
        End If
    End Sub

    ' The editor starts on the line of the cell's value.
    Private Sub DGV_ComboCellEditing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        Dim oCombo As ComboBox = TryCast(e.Control, ComboBox)
        Dim oCurrentCell As DataGridViewCell = CType(sender, DataGridView).CurrentCell
        If oCombo IsNot Nothing AndAlso TypeOf oCurrentCell Is DataGridViewComboBoxCell Then oCombo.SelectedIndex = oCombo.FindStringExact(CStr(oCurrentCell.FormattedValue))
    End Sub

    ' A grid in virtual mode: the value that its own handler stores.
    Private Sub DGV_ComboCellPushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        e.Value = Get_ComboCellValue(CType(sender, DataGridView), e.RowIndex, e.ColumnIndex, e.Value)
    End Sub

    ' Another grid: the value that the cell keeps.
    Private Sub DGV_ComboCellChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim oDGV As DataGridView = CType(sender, DataGridView)
        If oDGV.VirtualMode OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim oCell As DataGridViewCell = oDGV.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Dim oValue As Object = Get_ComboCellValue(oDGV, e.RowIndex, e.ColumnIndex, oCell.Value)
        If Not Object.Equals(oValue, oCell.Value) Then oCell.Value = oValue
    End Sub

    ' Mono: a value chosen in the new row reads as Nothing until the row is added (then the next new row is): the
    ' cells of the row added are converted then.
    Private Sub DGV_ComboCellRowAdded(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs)
        If e.Row.Index < 1 Then Exit Sub
        For Each oCell As DataGridViewCell In CType(sender, DataGridView).Rows(e.Row.Index - 1).Cells
            DGV_ComboCellChanged(sender, New DataGridViewCellEventArgs(oCell.ColumnIndex, e.Row.Index - 1))
        Next
    End Sub

End Module
