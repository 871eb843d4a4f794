' Stand-in for the hidden keys of 014_MainAddressBook's module AddressVariable (the settings keys of the list and
' the keys of its saved parameters; PluginClass, AddressBookForm2.GridActions). It decodes nothing: these members have no
' number, so each one returns its own name as its text. Parts add only the members they call. The module's flags
' are in 014_MainAddressBook/src/AddressBook.Modules.vb.

Partial Friend Module AddressVariable

    Friend Function ColumnHidden_ToInt32() As String
        Return "ColumnHidden_ToInt32"
    End Function
    Friend Const Country_ToInt32 As String = "Country_ToInt32"
    Friend Const FirstName_ToInt32 As String = "FirstName_ToInt32"
    Friend Function HidePanel_ToInt32() As String
        Return "HidePanel_ToInt32"
    End Function
    Friend Const ItemGroup_ToInt32 As String = "ItemGroup_ToInt32"
    Friend Const Language_ToInt32 As String = "Language_ToInt32"
    Friend Const SelectCriteri_ToInt32 As String = "SelectCriteri_ToInt32"
    Friend Const cst_XmlTitle_ColumnSorted As String = "cst_XmlTitle_ColumnSorted"
    Friend Const cst_XmlTitle_SearchCollapsed As String = "cst_XmlTitle_SearchCollapsed"
    Friend Const iClassification As String = "iClassification"

End Module
