Imports GesFineBdd.BddMod
Imports PluginUIInterface

''' <summary>
''' Static entry points of the account plug-in, reached by reflection as
''' "SelectAccount.PluginSelectAccount" (Run_FunctionStaticFromPlugin).
''' </summary>
Public Class PluginSelectAccount

    ''' <summary>Id of the active holder: the holder ticked in the holder panel, 0 when none.</summary>
    Public Shared Function GetIdHolderActivate() As Integer
        Dim oPlugin As IPlugin = TryCast(Get_Plugin("Holder", True), IPlugin)
        If oPlugin Is Nothing Then Return 0
        Dim oHolder As Object = oPlugin.ReturnCheckedItem(String.Empty)
        If oHolder Is Nothing Then Return 0
        Return CType(oHolder, Holder).iIdHolder
    End Function

End Class
