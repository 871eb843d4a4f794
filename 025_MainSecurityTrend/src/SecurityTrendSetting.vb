''' <summary>
''' Holds the plugin's shared state: grid and graph dirty flags that both start True, the active
''' sub-plugin index that starts at 1, and two integer ids that start at 0. Because every member is
''' Shared, all instances see the same values. PluginClass sets the flags before reloads, reads the
''' index to choose its returns, writes the ids in ApplyParameters and reads them back in
''' ReturnParametersSelected.
''' </summary>
Public Class SecurityTrendSetting

    Private Shared bNeedUpdate As Boolean = True
    Public Shared Property bNeedUpdateModTrendGrid() As Boolean
        Get
            Return bNeedUpdate
        End Get
        Set(ByVal Value As Boolean)
            bNeedUpdate = Value

        End Set
    End Property

    Private Shared bNeedUpdateGraph As Boolean = True
    Public Shared Property bNeedUpdateModTrendGraph() As Boolean
        Get
            Return bNeedUpdateGraph
        End Get
        Set(ByVal Value As Boolean)
            bNeedUpdateGraph = Value

        End Set
    End Property

    Private Shared iIndexOfSubPlugin As Integer = 1
    Public Shared Property IndexOfSubPlugin() As Integer
        Get
            Return iIndexOfSubPlugin
        End Get
        Set(ByVal Value As Integer)
            iIndexOfSubPlugin = Value

        End Set
    End Property

    Private Shared iIdClassificationValue As Integer
    Public Shared Property iIdClassification() As Integer
        Get
            Return iIdClassificationValue
        End Get
        Set(ByVal Value As Integer)
            iIdClassificationValue = Value

        End Set
    End Property

    Private Shared iIdIndiceRefValue As Integer
    Public Shared Property iIdIndiceRef() As Integer
        Get
            Return iIdIndiceRefValue
        End Get
        Set(ByVal Value As Integer)
            iIdIndiceRefValue = Value

        End Set
    End Property

End Class
