''' <summary>Enumerations of GesFineClass.</summary>
Public Class eGesFineClass

    ''' <summary>The kind of a plug-in (column Type of the plug-in table): where the main window shows it.</summary>
    Public Enum ePluginType
        None = 0
        Main = 1
        [Select] = 2
        DashBoard = 3
        Tool = 4
    End Enum

End Class
