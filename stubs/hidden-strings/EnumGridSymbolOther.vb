' Stand-in for the hidden-string class EnumGridSymbolOther of 012_MainAccountBook (the symbols put before the lines of
' the split check of the import review, F_TCI). It decodes nothing: these members have no number, so each one
' returns its own name as the id's text. Parts add only the members they call.

Friend NotInheritable Class EnumGridSymbolOther

    Friend Const DiamondS As String = "DiamondS"

End Class
