''' <summary>
''' The static members that the loan panel and its dialog reach by name through Run_FunctionStaticFromPlugin
''' ("M_Config.GetCountLoan", "Get_SelectedIdLinkedTo.GetIdLinkDefault"): both give the holder whose loans are
''' shown and written, the holder ticked in the holder selector.
''' </summary>
Public NotInheritable Class M_Config

    ''' <summary>The holder of the loans (T_LoanMode.ID_Module, key of their names); 0 when none is ticked.</summary>
    Public Shared Function GetCountLoan() As Integer
        Return GesFineBdd.BddMod.Get_IdHolderChecked()
    End Function

End Class

Public NotInheritable Class Get_SelectedIdLinkedTo

    ''' <summary>The holder a new or modified loan belongs to: the same as M_Config.GetCountLoan.</summary>
    Public Shared Function GetIdLinkDefault() As Integer
        Return M_Config.GetCountLoan()
    End Function

End Class
