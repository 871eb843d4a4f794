Imports AdvancedDataGridView
Imports Xunit

''' <summary>
''' Checks that a TreeGridView shows only root rows until expansion, inserts child rows depth-first
''' below an expanded parent, and removes a subtree's rows on collapse while its nodes keep their
''' values. Re-expanding restores the same node objects and the inner expansion. RowTexts reduces
''' the grid to its first-column texts.
''' </summary>
Public Class TreeGridViewTests

    Private Shared Function RowTexts(ByVal oTGV As TreeGridView) As String
        Return String.Join(",", oTGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
    End Function

    <Fact>
    Public Sub CollapseAndExpand_RemoveAndPutBackTheRowsOfTheChildren()
        Using oTGV As New TreeGridView()
            oTGV.Columns.Add(New TreeGridColumn With {.Name = "Name"})
            oTGV.Columns.Add("Amount", "Amount")
            Dim oA As TreeGridNode = oTGV.Nodes.Add("A", 3)
            Dim oA1 As TreeGridNode = oA.Nodes.Add("A1", 1)
            oA1.Nodes.Add("A1a", 1)
            oA.Nodes.Add("A2", 2)
            oTGV.Nodes.Add("B", 0)
            Assert.Equal("A,B", RowTexts(oTGV))

            oA.Expand()
            oA1.Expand()
            Assert.Equal("A,A1,A1a,A2,B", RowTexts(oTGV))
            ' Roots count as level 1, so A1a, two below A, reports 3.
            Assert.Equal(3, oTGV.GetNodeForRow(2).Level)

            oA.Collapse()
            Assert.Equal("A,B", RowTexts(oTGV))
            ' A1a's cell value survives while its row is out of the grid.
            Assert.Equal(1, oA1.Nodes(0).Cells(1).Value)

            oA.Expand()
            Assert.Equal("A,A1,A1a,A2,B", RowTexts(oTGV))
            Assert.Same(oA1, oTGV.GetNodeForRow(1))
        End Using
    End Sub

End Class
