''' <summary>The default column settings of the growth grid (SGrowth is set at run time by PluginClass).</summary>
Partial Public Module ColumnDefault

    Public SGrowth As String = String.Empty

End Module
