''' <summary>
''' The static member that the marker panel reaches by name through Run_FunctionStaticFromPlugin
''' ("S_Get_NumInstance", IdPluginSelect): the channel of its markers (r_SelectMarker.idchannel, key of their
''' names), the holder ticked in the holder selector.
''' </summary>
Public NotInheritable Class S_Get_NumInstance

    Public Shared Function IdPluginSelect() As Integer
        Return GesFineBdd.BddMod.Get_IdHolderChecked()
    End Function

End Class
