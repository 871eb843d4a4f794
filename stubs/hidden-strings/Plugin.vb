' Stand-in for the hidden-string class Plugin of 012_MainAccountBook (the plug-in keys, file types, directory, table, function and text names of the bank-file import (F.ABM, F_ABM.FilterEvents)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class Plugin

    Friend Const AccountBook As String = "AccountBook"
    Friend Const DirectoryBDDName As String = "DirectoryBDDName"
    Friend Const DirectoryNameModuleProgressBar As String = "DirectoryNameModuleProgressBar"
    Friend Const DirectoryResourcesDBName As String = "DirectoryResourcesDBName"
    Friend Const FileTypeOFX As String = "FileTypeOFX"
    Friend Const FileTypeQIF As String = "FileTypeQIF"
    Friend Const FormatImportAccountBook_CreditValue As String = "FormatImportAccountBook_CreditValue"
    Friend Const FormatImportAccountBook_DateImport As String = "FormatImportAccountBook_DateImport"
    Friend Const FormatImportAccountBook_DateRealized As String = "FormatImportAccountBook_DateRealized"
    Friend Const FormatImportAccountBook_FlagOFX As String = "FormatImportAccountBook_FlagOFX"
    Friend Const FormatImportAccountBook_ID As String = "FormatImportAccountBook_ID"
    Friend Const FormatImportAccountBook_IdCheckbook As String = "FormatImportAccountBook_IdCheckbook"
    Friend Const FormatImportAccountBook_IdRule As String = "FormatImportAccountBook_IdRule"
    Friend Const FunctionName_AddDialog As String = "FunctionName_AddDialog"
    Friend Const FunctionName_GetID As String = "FunctionName_GetID"
    Friend Const FunctionName_InitializeLoadProgressBar As String = "FunctionName_InitializeLoadProgressBar"
    Friend Const FunctionName_Loading As String = "FunctionName_Loading"
    Friend Const FunctionName_LoadingMessage As String = "FunctionName_LoadingMessage"
    Friend Const FunctionName_OpenDialog As String = "FunctionName_OpenDialog"
    Friend Const FunctionName_SetProgressBar As String = "FunctionName_SetProgressBar"
    Friend Const KeyFormatImportTCSelect As String = "KeyFormatImportTCSelect"
    Friend Const KeyIdUser As String = "KeyIdUser"
    Friend Const LangIdImportAccountCATypeTCNotEnter As String = "LangIdImportAccountCATypeTCNotEnter"
    Friend Const LangIdImportAccountTCNotEnter As String = "LangIdImportAccountTCNotEnter"
    Friend Const LangIdImportTCNoAccount As String = "LangIdImportTCNoAccount"
    Friend Const LangIdImportTCProcessReadOnlyTitle As String = "LangIdImportTCProcessReadOnlyTitle"
    Friend Const LangIdLoading As String = "LangIdLoading"
    Friend Const LangIdSynchronizeFTPInprogress As String = "LangIdSynchronizeFTPInprogress"
    Friend Const MessageBoxTitleError As String = "MessageBoxTitleError"
    Friend Const ParamName_Id As String = "ParamName_Id"
    Friend Const TableNameAccountBook As String = "TableNameAccountBook"
    Friend Const TableNameMainStatusStrip As String = "TableNameMainStatusStrip"
    Friend Const TableNameSearchTC As String = "TableNameSearchTC"

End Class
