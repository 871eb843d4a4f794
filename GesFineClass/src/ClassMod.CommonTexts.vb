' Members of GesFineClass that only 012_MainAccountBook uses.

''' <summary>
''' Stand-in for the hidden texts of GesFineClass.Common (the pieces of the tags of the transaction form's category
''' split, F_TC.AddressLinks). Like the stand-ins under stubs/hidden-strings it decodes nothing: each member returns its own name.
''' </summary>
Public NotInheritable Class Common

    Public Const stQryCr As String = "stQryCr"
    Public Const stQryDb As String = "stQryDb"
    Public Const stCstAddIdFromTag As String = "stCstAddIdFromTag"

End Class
