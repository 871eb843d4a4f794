' Members that the loan selector (036_SelectLoan) uses; Get_IdHolderChecked serves the other selectors too.
Partial Public Module BddMod

    ''' <summary>Key of the holder selector plug-in (035).</summary>
    Public Const C_PLUGIN_HOLDER As String = "SelectHolder"

    ''' <summary>
    ''' The id of the holder ticked in the holder selector (its ReturnCheckedItem); 0 when that selector is not
    ''' made yet or no holder is ticked.
    ''' </summary>
    Public Function Get_IdHolderChecked() As Integer
        Dim oPluginHolder As PluginUIInterface.IPlugin = Get_Plugin(C_PLUGIN_HOLDER, False)
        If oPluginHolder Is Nothing Then Return 0
        Dim stChecked As String = String.Empty
        Dim oItem As Object = oPluginHolder.ReturnCheckedItem(stChecked)
        If TypeOf oItem Is Holder Then Return CType(oItem, Holder).iIdHolder
        Return 0
    End Function

End Module
