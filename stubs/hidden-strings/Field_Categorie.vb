' Stand-in for the hidden-string class Field_Categorie of 012_MainAccountBook (the columns of the categories read by the bank-file import (F.ABM)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class Field_Categorie

    Friend Const CA_Display As String = "CA_Display"
    Friend Const CA_Id As String = "CA_Id"

End Class
