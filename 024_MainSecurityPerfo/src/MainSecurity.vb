' Holds shared state for the performance plugin: a flag raised while saved parameters are pushed
' into the form, and the saved parameter string kept in one shared field.
Imports AdvancedDataGridView

Imports GesFineBdd
Imports GesFineMsg
Imports GesFineIcon
Imports PluginUIInterface

Public Module SecurityPerfoVariable
    Public bGlobalInProgress As Boolean = False
End Module

Public Class SecurityPerfoSetting
    Private Shared _stParametersSaved As String = String.Empty

    Public Shared Property stParametersSaved() As String
        Get
            Return _stParametersSaved
        End Get
        Set(ByVal value As String)
            _stParametersSaved = value
        End Set
    End Property

End Class
