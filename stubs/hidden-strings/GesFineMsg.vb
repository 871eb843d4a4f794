' Stand-in for the hidden-string holders GesFineMsg.<Name>._T that 023_MainSecurityLive (PluginClass.vb) reads
' (settings node and key names, the DoubleBuffered property name, the plug-in's ranking/display keys, its tables).
' It decodes nothing: these members have no number, so each one returns its holder's own name.
' Parts add only the holders they call.

Namespace Global.GesFineMsg

    Friend NotInheritable Class Sql_PerformanceMonitorPlugin
        Friend Shared ReadOnly Property _T As String = "Sql_PerformanceMonitorPlugin"
    End Class

    Friend NotInheritable Class Sql_ColumnDisplayPlugin
        Friend Shared ReadOnly Property _T As String = "Sql_ColumnDisplayPlugin"
    End Class

    Friend NotInheritable Class Sql_DoubleBuffered
        Friend Shared ReadOnly Property _T As String = "Sql_DoubleBuffered"
    End Class

    Friend NotInheritable Class Sql_HelpNamespacePlugin
        Friend Shared ReadOnly Property _T As String = "Sql_HelpNamespacePlugin"
    End Class

    Friend NotInheritable Class Sql_Classification
        Friend Shared ReadOnly Property _T As String = "Sql_Classification"
    End Class

    Friend NotInheritable Class Sql_SecurityLive
        Friend Shared ReadOnly Property _T As String = "Sql_SecurityLive"
    End Class

    Friend NotInheritable Class Sys_SecurityLive
        Friend Shared ReadOnly Property _T As String = "Sys_SecurityLive"
    End Class

    Friend NotInheritable Class Sql_ClientDetail
        Friend Shared ReadOnly Property _T As String = "Sql_ClientDetail"
    End Class

    Friend NotInheritable Class Sql_ReSalaryYear
        Friend Shared ReadOnly Property _T As String = "Sql_ReSalaryYear"
    End Class

End Namespace
