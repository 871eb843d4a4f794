' Stand-in for the hidden names of 014_MainAddressBook's holder FuncGF (the main program's functions that the import
' dialog calls by name; AddressImportForm). It decodes nothing: these members have no number, so each one returns
' its own name as its text. Parts add only the members they call.

Friend NotInheritable Class FuncGF

    Friend Const GetSubInterProcess As String = "GetSubInterProcess"
    Friend Const Set_IsNotJustLoad As String = "Set_IsNotJustLoad"
    Friend Const Set_ProgressBarInManager As String = "Set_ProgressBarInManager"

End Class
