''' <summary>
''' What PluginClass reads of the embedded form: the grid, its hidden id column (the one that
''' Column settings keep invisible, iColumnBeginIndexAlwaysInvisible) and the help provider.
''' </summary>
Partial Public Class F_SLive

    Public Function GetDataGrid() As DataGridView
        Return DGV_S_Live
    End Function

    Public Function GetHiddenIndexColumn() As DataGridViewColumn
        Return DGV_S_Live_id_s
    End Function

    Public Function GetHelpProvider() As HelpProvider
        Return HelpProvider
    End Function

End Class
