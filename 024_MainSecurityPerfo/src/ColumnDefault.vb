''' <summary>
''' The default column layout of the performance tree grid, as DGV_Reset_DisplayColumn gives it for the grid
''' TGV_BuildTGVTS builds; applied by the column check at start and by the column reset.
''' </summary>
Public Class ColumnDefault
    Public Shared ReadOnly Property PerfoTS As String
        Get
            Using oTGV As AdvancedDataGridView.TreeGridView = GesFineBdd.BddMod.TGV_BuildTGVTS()
                Return GesFineBdd.BddMod.DGV_Reset_DisplayColumn(oTGV.Columns, -1)
            End Using
        End Get
    End Property
End Class
