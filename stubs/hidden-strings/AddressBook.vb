' Stand-in for the hidden constants of 014_MainAddressBook's holder AddressBook (names of the data set's tables and
' columns, text keys, the sort plug-in's class and function; AddressBookForm2.GridActions). It decodes nothing: these members
' have no number, so each one returns its own name as its text. Parts add only the members they call.

Friend NotInheritable Class AddressBook

    Friend Const cst_ClassNamePlugin As String = "cst_ClassNamePlugin"
    Friend Const cst_Col_Address As String = "cst_Col_Address"
    Friend Const cst_Col_Address2 As String = "cst_Col_Address2"
    Friend Const cst_Col_City As String = "cst_Col_City"
    Friend Const cst_Col_Code As String = "cst_Col_Code"
    Friend Const cst_Col_Country As String = "cst_Col_Country"
    Friend Const cst_Col_DateOfBirth As String = "cst_Col_DateOfBirth"
    Friend Const cst_Col_Email As String = "cst_Col_Email"
    Friend Const cst_Col_IdAddress As String = "cst_Col_IdAddress"
    Friend Const cst_Col_IdClassification As String = "cst_Col_IdClassification"
    Friend Const cst_Col_IdHolder As String = "cst_Col_IdHolder"
    Friend Const cst_Col_InMailingList As String = "cst_Col_InMailingList"
    Friend Const cst_Col_Kind As String = "cst_Col_Kind"
    Friend Const cst_Col_Name As String = "cst_Col_Name"
    Friend Const cst_Col_Note As String = "cst_Col_Note"
    Friend Const cst_Col_Phone1 As String = "cst_Col_Phone1"
    Friend Const cst_Col_Phone2 As String = "cst_Col_Phone2"
    Friend Const cst_Col_Phone3 As String = "cst_Col_Phone3"
    Friend Const cst_Col_Selection As String = "cst_Col_Selection"
    Friend Const cst_Function_PluginDB_ColumnSort As String = "cst_Function_PluginDB_ColumnSort"
    Friend Const cst_Key_SortColumn As String = "cst_Key_SortColumn"
    Friend Const cst_MediumName As String = "cst_MediumName"
    Friend Const cst_Msg_Copy As String = "cst_Msg_Copy"
    Friend Const cst_Msg_GetAreYouSureYouWantToDeleteAddress As String = "cst_Msg_GetAreYouSureYouWantToDeleteAddress"
    Friend Const cst_Msg_GetAreYouSureYouWantToDeleteSelectionAddress As String = "cst_Msg_GetAreYouSureYouWantToDeleteSelectionAddress"
    Friend Const cst_Msg_NoMainUserInfo As String = "cst_Msg_NoMainUserInfo"
    Friend Const cst_Msg_SorryButTheseAddressesAreUse As String = "cst_Msg_SorryButTheseAddressesAreUse"
    Friend Const cst_Msg_SorryButThisAddressIsUse As String = "cst_Msg_SorryButThisAddressIsUse"
    Friend Const cst_Msg_ThisAddressAreUseBy As String = "cst_Msg_ThisAddressAreUseBy"
    Friend Const cst_Msg_TitleError As String = "cst_Msg_TitleError"
    Friend Const cst_Table_Address As String = "cst_Table_Address"
    Friend Const cst_Table_AddressDialog As String = "cst_Table_AddressDialog"
    Friend Const cst_Table_SearchAddress As String = "cst_Table_SearchAddress"

End Class
