' Stand-in for the hidden-string class ConstType of 012_MainAccountBook (the kind of the cheque rows of the system table (F_TC.InputFields)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class ConstType

    Friend Const TypeCheck As String = "TypeCheck"

End Class
