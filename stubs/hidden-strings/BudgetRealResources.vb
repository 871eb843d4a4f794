' Stand-in for the resource texts of 017_MainBudgetReal (My.Resources.Ecart, My.Resources.Depense: the bar labels
' F_BR.FilterEvents.vb compares). There is no resource file: it decodes nothing, each member returns its own name.

Namespace My.Resources

    Friend Module Resources
        Friend Const Ecart As String = "Ecart"
        Friend Const Depense As String = "Depense"
    End Module

End Namespace
