' Stand-in for the hidden-string class LabelKey of 012_MainAccountBook (the text keys of the transaction form's errors (F_TC)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class LabelKey

    Friend Const Func_LoadValue_Error As String = "Func_LoadValue_Error"

End Class
