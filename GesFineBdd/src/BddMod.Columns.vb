' The columns of a plug-in's grid as the column chooser (F_Col, 010) edits them, and the grid helpers of the dialogs
' and the parts: presentation, selection, moving rows, combo widths, numbers typed in cells, display settings.
Partial Public Module BddMod

    Public Structure ListColumns
        Public stPluginName As String
        Public stBoardName As String
        ''' <summary>The columns of the grids of the board (all share the same setting).</summary>
        Public oColumns() As DataGridViewColumnCollection
        ''' <summary>The settings key (under the plug-in's section) that stores stColumnSetting.</summary>
        Public stKeyRegistry As String
        ''' <summary>display;order;width;...;frozen of each column, separated by |.</summary>
        Public stColumnSetting As String
        ''' <summary>Index of the first column that is never listed (-1: every column is listed).</summary>
        Public iColumnBeginIndexAlwaysInvisible As Integer
    End Structure

    ''' <summary>Leaves the grid with no row selected (no highlighted row until the user picks one).</summary>
    Public Sub DGV_RowDefaultDeselect(ByVal oDGV As DataGridView)
        If oDGV Is Nothing Then Exit Sub
        oDGV.ClearSelection()
    End Sub

    ''' <summary>Leaves the grid with no cell selected and no current cell.</summary>
    Public Sub DGV_CellDefaultDeselect(ByVal oDGV As DataGridView)
        If oDGV Is Nothing Then Exit Sub
        oDGV.ClearSelection()
        If oDGV.Rows.Count > 0 Then
            Try
                oDGV.CurrentCell = Nothing
            Catch ex As InvalidOperationException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Moves up by one the current row (bCurrentRow) or the selected rows of an unbound grid. oTreeView, when given,
    ''' must have a node selected. True when a row moved.
    ''' </summary>
    Public Function DGV_RowsMoveUp(ByVal oDGV As DataGridView, ByVal bCurrentRow As Boolean, ByVal oTreeView As TreeView) As Boolean
        Return DGV_RowsMove(oDGV, bCurrentRow, oTreeView, -1)
    End Function

    ''' <summary>Moves down by one the current row (bCurrentRow) or the selected rows. True when a row moved.</summary>
    Public Function DGV_RowsMoveDown(ByVal oDGV As DataGridView, ByVal bCurrentRow As Boolean, ByVal oTreeView As TreeView) As Boolean
        Return DGV_RowsMove(oDGV, bCurrentRow, oTreeView, 1)
    End Function

    Private Function DGV_RowsMove(ByVal oDGV As DataGridView, ByVal bCurrentRow As Boolean, ByVal oTreeView As TreeView, ByVal iStep As Integer) As Boolean
        If oDGV Is Nothing OrElse oDGV.Rows.Count < 2 Then Return False
        If oTreeView IsNot Nothing AndAlso oTreeView.SelectedNode Is Nothing Then Return False
        Dim oRows As New List(Of DataGridViewRow)
        If bCurrentRow OrElse oDGV.SelectedRows.Count = 0 Then
            If oDGV.CurrentRow IsNot Nothing Then oRows.Add(oDGV.CurrentRow)
        Else
            For Each oRow As DataGridViewRow In oDGV.SelectedRows
                oRows.Add(oRow)
            Next
        End If
        If oRows.Count = 0 Then Return False
        oRows.Sort(Function(a, b) a.Index.CompareTo(b.Index))
        If iStep > 0 Then oRows.Reverse()
        ' The block moves only when its first row (in the moving direction) can move.
        Dim iLimit As Integer = If(iStep < 0, 0, oDGV.Rows.Count - 1)
        If oRows(0).Index = iLimit Then Return False
        Dim iColumn As Integer = If(oDGV.CurrentCell IsNot Nothing, oDGV.CurrentCell.ColumnIndex, 0)
        For Each oRow As DataGridViewRow In oRows
            Dim iIndex As Integer = oRow.Index
            oDGV.Rows.RemoveAt(iIndex)
            oDGV.Rows.Insert(iIndex + iStep, oRow)
        Next
        oDGV.ClearSelection()
        For Each oRow As DataGridViewRow In oRows
            oRow.Selected = True
        Next
        oDGV.CurrentCell = oRows(oRows.Count - 1).Cells(iColumn)
        Return True
    End Function

    ''' <summary>The presentation of an editable grid: the program's font and colours, no row resizing, edit on entering a cell.</summary>
    Public Sub Presentation_DGVWrite(ByVal oDGV As DataGridView)
        If oDGV Is Nothing Then Exit Sub
        With oDGV
            .Font = oFontMain
            .BackgroundColor = GesFineColor.ColorBack
            .DefaultCellStyle.ForeColor = GesFineColor.ColorText
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .EditMode = DataGridViewEditMode.EditOnEnter
        End With
    End Sub

    ''' <summary>The presentation of a read-only list: whole rows selected one at a time, no column headers.</summary>
    Public Sub Presentation_DGVReadOnlyWithColumnInvisible(ByVal oDGV As DataGridView)
        If oDGV Is Nothing Then Exit Sub
        With oDGV
            .Font = oFontMain
            .BackgroundColor = GesFineColor.ColorBack
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With
    End Sub

    ''' <summary>Scales the widths of the columns of oDGV (drawn at the default font) to the program's font.</summary>
    Public Sub Set_ScaleDGVColumns(ByVal oForm As Control, ByVal oDGV As DataGridView)
        If oDGV Is Nothing Then Exit Sub
        Dim sgFactor As Single = Get_ScaleFactor()
        For Each oColumn As DataGridViewColumn In oDGV.Columns
            If oColumn.AutoSizeMode <> DataGridViewAutoSizeColumnMode.Fill Then oColumn.Width = CInt(Math.Ceiling(oColumn.Width * sgFactor))
        Next
        oDGV.RowTemplate.Height = CInt(Math.Ceiling(oDGV.RowTemplate.Height * sgFactor))
    End Sub

    ''' <summary>The width a drop-down needs to show the longest text of the column stColumn of oDataSetMain's table stTable.</summary>
    Public Function Get_ComboWidthFromColumn(ByVal stTable As String, ByVal stColumn As String) As Integer
        Dim iWidth As Integer = 50
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        If oTable Is Nothing OrElse Not oTable.Columns.Contains(stColumn) Then Return iWidth
        For Each oRow As DataRow In oTable.Rows
            iWidth = Math.Max(iWidth, TextRenderer.MeasureText(oRow(stColumn).ToString(), oFontMain).Width)
        Next
        Return iWidth + SystemInformation.VerticalScrollBarWidth + 8
    End Function

    ''' <summary>The display setting of a grid's columns from its entries (display;order;width;...;frozen), joined by |.</summary>
    Public Function DGV_Get_DisplayColumnSetting(ByVal stEntries() As String) As String
        If stEntries Is Nothing Then Return String.Empty
        Return String.Join("|", stEntries)
    End Function

    ''' <summary>
    ''' Applies a display setting to the columns: entry i (display;order;width;...;frozen, separated by |) sets
    ''' column i's visibility, display order, width (when above 0) and freezing. bInProgress is raised meanwhile.
    ''' </summary>
    Public Sub DGV_Apply_DisplayColumn(ByVal oColumns As DataGridViewColumnCollection, ByVal stSetting As String, ByRef bInProgress As Boolean)
        If oColumns Is Nothing OrElse String.IsNullOrEmpty(stSetting) Then Exit Sub
        Dim bBefore As Boolean = bInProgress
        bInProgress = True
        Try
            Dim stEntries() As String = stSetting.Split("|"c)
            Dim oOrder As New SortedList(Of Integer, DataGridViewColumn)
            For i As Integer = 0 To Math.Min(stEntries.Length, oColumns.Count) - 1
                Dim stFields() As String = stEntries(i).Split(";"c)
                Dim oColumn As DataGridViewColumn = oColumns(i)
                Dim bValue As Boolean
                If stFields.Length > 0 AndAlso Boolean.TryParse(stFields(0), bValue) Then oColumn.Visible = bValue
                Dim iValue As Integer
                If stFields.Length > 2 AndAlso Integer.TryParse(stFields(2), iValue) AndAlso iValue > 0 Then oColumn.Width = iValue
                If stFields.Length > 4 AndAlso Boolean.TryParse(stFields(4), bValue) Then oColumn.Frozen = bValue
                If stFields.Length > 1 AndAlso Integer.TryParse(stFields(1), iValue) AndAlso Not oOrder.ContainsKey(iValue) Then oOrder.Add(iValue, oColumn)
            Next
            ' Each column in turn, in the setting's order (then the columns it does not order), goes to the last
            ' place. Mono does not shift the other columns for a new display index: it sorts them again, a column
            ' given the index of another landing before or after it by chance; only past the last index (which
            ' Mono takes and .NET refuses) is there no other column.
            For Each oColumn As DataGridViewColumn In oOrder.Values.Concat(oColumns.Cast(Of DataGridViewColumn).Where(Function(c) Not oOrder.ContainsValue(c)).OrderBy(Function(c) c.DisplayIndex).ToList())
                oColumn.DisplayIndex = oColumns.Count - 1
                If oColumn.DisplayIndex < oColumns.Count - 1 Then oColumn.DisplayIndex = oColumns.Count
            Next
        Finally
            bInProgress = bBefore
        End Try
    End Sub

    ''' <summary>
    ''' Key filter of a number typed in a text box or grid cell whose text is stContent: Enter moves to the next
    ''' field; digits, one decimal separator and a leading minus sign are let through, other characters refused.
    ''' </summary>
    Public Sub TB_Num_KeyEnterToTab(ByVal e As KeyPressEventArgs, ByVal stContent As String)
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
            SendKeys.Send("{TAB}")
            Exit Sub
        End If
        If Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then Exit Sub
        Dim stText As String = If(stContent, String.Empty)
        Dim stDecimal As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If e.KeyChar = "."c OrElse e.KeyChar = ","c Then
            ' Either separator key types the culture's separator, once.
            If stText.Contains(stDecimal) OrElse e.KeyChar.ToString() <> stDecimal Then e.Handled = True
            If Not stText.Contains(stDecimal) AndAlso e.KeyChar.ToString() <> stDecimal Then SendKeys.Send(stDecimal)
            Exit Sub
        End If
        If e.KeyChar = "-"c AndAlso Not stText.Contains("-") Then Exit Sub
        e.Handled = True
    End Sub

End Module
