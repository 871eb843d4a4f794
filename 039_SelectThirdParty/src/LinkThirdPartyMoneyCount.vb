''' <summary>
''' The static members that the third-party panel reaches by name through Run_FunctionStaticFromPlugin
''' ("LinkThirdPartyMoneyCount.Get_AccountCount"): the holder whose accounts and third parties are shown,
''' the holder ticked in the holder selector.
''' </summary>
Public NotInheritable Class LinkThirdPartyMoneyCount

    ''' <summary>The holder of the accounts linked to this panel (LinkAccountPlugin.IdObjectType); 0 when none is ticked.</summary>
    Public Shared Function Get_AccountCount() As Integer
        Return GesFineBdd.BddMod.Get_IdHolderChecked()
    End Function

End Class
