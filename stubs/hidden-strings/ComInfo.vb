' Stand-in for the hidden constants of 014_MainAddressBook's holder ComInfo.sComConst (names of the import's tables
' and columns, icon keys, the administration plug-ins' folder, DLLs and functions; AddressImportForm). It decodes
' nothing: these members have no number, so each one returns its own name as its text. Parts add only the members
' they call. ComInfo's enum ImportStatus is in 014_MainAddressBook/src/AddressBook.Modules.vb.

Partial Friend NotInheritable Class ComInfo

    Friend NotInheritable Class sComConst
        Friend Const sCO_IsAdIdonChanged As String = "sCO_IsAdIdonChanged"
        Friend Const sCO_V_LastIdAddressImport As String = "sCO_V_LastIdAddressImport"
        Friend Const sC_Addr_Address As String = "sC_Addr_Address"
        Friend Const sC_Addr_City As String = "sC_Addr_City"
        Friend Const sC_Addr_Classification As String = "sC_Addr_Classification"
        Friend Const sC_Addr_CodeCountry As String = "sC_Addr_CodeCountry"
        Friend Const sC_Addr_Complement As String = "sC_Addr_Complement"
        Friend Const sC_Addr_Country As String = "sC_Addr_Country"
        Friend Const sC_Addr_DateOfBirth As String = "sC_Addr_DateOfBirth"
        Friend Const sC_Addr_LastName As String = "sC_Addr_LastName"
        Friend Const sC_Addr_Mail As String = "sC_Addr_Mail"
        Friend Const sC_Addr_Mailinglist As String = "sC_Addr_Mailinglist"
        Friend Const sC_Addr_Phone1 As String = "sC_Addr_Phone1"
        Friend Const sC_Addr_Phone2 As String = "sC_Addr_Phone2"
        Friend Const sC_Addr_Phone3 As String = "sC_Addr_Phone3"
        Friend Const sC_Addr_PostalCode As String = "sC_Addr_PostalCode"
        Friend Const sC_IdAddress As String = "sC_IdAddress"
        Friend Const sC_IsSelect As String = "sC_IsSelect"
        Friend Const sC_Name As String = "sC_Name"
        Friend Const sC_Name_Classification As String = "sC_Name_Classification"
        Friend Const sC_Note As String = "sC_Note"
        Friend Const sC_Status_Import As String = "sC_Status_Import"
        Friend Const sC_Type_Classification As String = "sC_Type_Classification"
        Friend Const sC_ValueDelimiter As String = "sC_ValueDelimiter"
        Friend Const sFolderSubAdminAddress As String = "sFolderSubAdminAddress"
        Friend Const sNameIm_Btn_CheckNew As String = "sNameIm_Btn_CheckNew"
        Friend Const sNameIm_Btn_CheckNo As String = "sNameIm_Btn_CheckNo"
        Friend Const sNameIm_Btn_CheckYes As String = "sNameIm_Btn_CheckYes"
        Friend Const sNameIm_Edit_NoNote As String = "sNameIm_Edit_NoNote"
        Friend Const sNameIm_Edit_Note As String = "sNameIm_Edit_Note"
        Friend Const sNameIm_FlagBlue As String = "sNameIm_FlagBlue"
        Friend Const sNameIm_Flag_Critical As String = "sNameIm_Flag_Critical"
        Friend Const sNameIm_Growth_Enrich As String = "sNameIm_Growth_Enrich"
        Friend Const sNameIm_Status_Existing As String = "sNameIm_Status_Existing"
        Friend Const sNameIm_flagVERT As String = "sNameIm_flagVERT"
        Friend Const sNamespaceInAdminAddressDll As String = "sNamespaceInAdminAddressDll"
        Friend Const sSubAdminAddressDll As String = "sSubAdminAddressDll"
        Friend Const sSubAdminIdonDll As String = "sSubAdminIdonDll"
        Friend Const sTableNameClassCountry As String = "sTableNameClassCountry"
        Friend Const sV_DbT_MainAddress_Address As String = "sV_DbT_MainAddress_Address"
        Friend Const sV_DbT_MainAddress_AddressList As String = "sV_DbT_MainAddress_AddressList"
        Friend Const sV_DbT_MainAddress_ImportMain As String = "sV_DbT_MainAddress_ImportMain"

        Friend NotInheritable Class CaracSQLOperator
            Friend Const Equal As String = "Equal"
        End Class
    End Class

End Class
