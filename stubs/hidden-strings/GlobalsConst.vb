' Stand-in for the hidden-string class GesFine.GlobalsConst (the text keys of the balance tooltip of
' 012_MainAccountBook's F_ABM.Balances). It decodes nothing: these members have no number, so each one returns its own
' name as the id's text. Parts add only the members they call.

Namespace GesFine

    Friend NotInheritable Class GlobalsConst

        Friend Const cDef_Value2_String As String = "cDef_Value2_String"
        Friend Const cDef_Value3_String As String = "cDef_Value3_String"
        Friend Const cDef_Value7_String As String = "cDef_Value7_String"
        Friend Const cDef_ValueEightString As String = "cDef_ValueEightString"
        Friend Const cDef_ValueFivestring As String = "cDef_ValueFivestring"
        Friend Const cDef_ValueFourString As String = "cDef_ValueFourString"
        Friend Const cDef_ValueNineString As String = "cDef_ValueNineString"

    End Class

End Namespace
