''' <summary>
''' The default column layout of the live grid, computed by DGV_Reset_DisplayColumn when the plug-in is
''' built and written to the settings when the saved layout does not fit the grid.
''' </summary>
Public Class ColumnDefault
    Public Shared Property SLive As String = String.Empty
End Class
