Imports GesFineBdd.BddMod

''' <summary>
''' Static entry points of the account plug-in, reached by reflection as
''' "SelectAccount.PluginSelectAccount" (Run_FunctionStaticFromPlugin).
''' </summary>
Public Class PluginSelectAccount

    ''' <summary>Id of the active holder, the one ticked in the holder panel; 0 when none.</summary>
    Public Shared Function GetIdHolderActivate() As Integer
        Return Get_IdHolderChecked()
    End Function

End Class
