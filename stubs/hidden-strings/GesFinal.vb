' Stand-in for the hidden-string class GesFinal of 012_MainAccountBook (the formula settings key (F_ABM.Balances)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class GesFinal

    Friend Const C_Save_Formula As String = "C_Save_Formula"

End Class
