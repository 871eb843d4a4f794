' Stand-in for the hidden-string class Field_AccountBook of 012_MainAccountBook (the columns of the account book read by the bank-file import (F.ABM)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class Field_AccountBook

    Friend Const A_Id As String = "A_Id"
    Friend Const A_IdAccount As String = "A_IdAccount"
    Friend Const A_Information As String = "A_Information"

End Class
