''' <summary>
''' The default column layout of the grid, computed by DGV_Reset_DisplayColumn when the plug-in is
''' built, and applied again by the column reset.
''' </summary>
Public Class ColumnDefault
    Public Shared Property Currency As String = String.Empty
End Class
