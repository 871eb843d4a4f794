''' <summary>
''' Names the account dialogs use unqualified: image keys of oIcon's lists, SQL words and the names of
''' the transaction view (SelectAccountForm.FormLoad.vb), the wait-screen plug-in and the text keys of
''' DebitRuleForm and CheckBookForm, and the button caption prefixes.
''' </summary>
Friend Module SelectAccountConst

    ' Image keys (oIcon.ImageList_generic / _flag / _nav).
    Friend Const Icon_generic01 As String = "icon_refresh.ico"
    Friend Const Icon_generic02 As String = "icon_convertamount.ico"
    Friend Const Icon_generic03 As String = "icon_classificationadd.ico"
    Friend Const Icon_generic04 As String = "icon_classificationmodify.ico"
    Friend Const Icon_generic05 As String = "icon_classificationdel.ico"
    Friend Const Icon_generic06 As String = "icon_rateadd.ico"
    Friend Const Icon_generic07 As String = "icon_ratedelete.ico"
    Friend Const Icon_generic08 As String = "icon_chequedelete.ico"
    Friend Const Icon_check_vert As String = "icon_simulation.ico"
    Friend Const Icon_check_horizontal As String = "icon_chequeadd.ico"
    Friend Const Icon_contrelevee As String = "icon_chequemodify.ico"
    Friend Const Icon_information As String = "icon_info.ico"
    Friend Const Icon_attention As String = "icon_alert.ico"
    Friend Const Icon_reduire As String = "icon_erase.ico"
    Friend Const Icon_ajouter As String = "icon_add.ico"
    Friend Const Icon_corbeille As String = "icon_delete.ico"
    Friend Const Index_Account01 As String = "icon_flaggreen.ico"
    Friend Const Index_Account02 As String = "icon_flagyellow.ico"
    Friend Const Index_Account03 As String = "icon_flagred.ico"
    Friend Const Index_Account04 As String = "icon_flagviolet.ico"
    Friend Const Index_nav_Arrow_up As String = "icon_up.ico"
    Friend Const Index_nav_Arrow_down As String = "icon_down.ico"
    Friend Const Index_nav_Arrow_left As String = "icon_left.ico"
    Friend Const Index_nav_Arrow_right As String = "icon_right.ico"

    ' SQL words and the transaction view of an account with its columns.
    Friend Const s_Select As String = "SELECT"
    Friend Const s_From As String = "FROM "
    Friend Const s_Where As String = " WHERE "
    Friend Const s_Order_by As String = "ORDER BY "
    Friend Const s_Desc_s As String = " DESC"
    Friend Const s_T_Data_s As String = "T_Data"
    Friend Const s_V_Transactions_s As String = "V_Transactions"
    Friend Const s_V_AccountsTransactions_s As String = "V_AccountsTransactions"
    Friend Const s_V_AccountSigle_Concerned_s As String = "V_AccountSigle_Concerned"
    Friend Const s_V_CountLabelbyTransaction_s As String = "V_CountLabelbyTransaction"
    Friend Const s_V_Account__Labels_s As String = "V_Account__Labels"
    Friend Const s_V_IdTransaction_Label_s As String = "V_IdTransaction_Label"
    Friend Const s_V_Account__Forfait_s As String = "V_Account__Forfait"
    Friend Const s_KeyAccount_s As String = "KeyAccount"
    Friend Const s_KeyTransaction_s As String = "KeyTransaction"
    Friend Const s_KeySimilarity_s As String = "KeySimilarity"
    Friend Const s_IsSame_s As String = "IsSame"
    Friend Const s_IsInvisible_s As String = "IsInvisible"
    Friend Const s_IsSimilar_s As String = "IsSimilar"
    Friend Const s_IsInvisible_Sound_s As String = "IsInvisible_Sound"
    Friend Const s_IsVisible_Sound_s As String = "IsVisible_Sound"

    ' The wait screen shown while a dialog opens (the same call as the panel's "ShowWaiting").
    Friend Const FCT_FILENAME_DLL_PLUGIN_BDD As String = "Operation.dll"
    Friend Const FCT_NAMESPACE_DLL_PLUGIN_BDD As String = "Operation.PluginOperation"
    Friend Const FCT_NAMECLASS_DLL_PLUGIN_BDD As String = "ShowWaiting"
    Friend Const FCT_NAMESPUBSUB_ACTIVATE_CULTUREINFO As String = "wait_msg"
    Friend Const AssemblyName As String = FCT_FILENAME_DLL_PLUGIN_BDD
    Friend Const Form_CH As String = FCT_NAMESPACE_DLL_PLUGIN_BDD
    Friend Const CheckBook_Ini As String = FCT_NAMECLASS_DLL_PLUGIN_BDD
    ''' <summary>The XML key of the help file.</summary>
    Friend Const FCT_NAMEKEY_XML_FILE_INDEX_HELP As String = "GesFineHelp.chm"
    Friend Const Form_CH_Name As String = FCT_NAMEKEY_XML_FILE_INDEX_HELP

    ' Text keys (oRM) of the card-debit rule dialog.
    Friend Const FCT1_LABELTXT_CB_CREATION_TITLE As String = "CB_CreationTitle"
    Friend Const FCT1_LABELTXT_CB_MODIFICATION_TITLE As String = "CB_ModificationTitle"
    Friend Const FCT1_CHECKBOXTXT_CB_WORKINGDAYDEBIT As String = "CB_WorkingDayDebit"
    Friend Const FCT1_CHECKBOXTXT_CB_DEFERREDDEBIT As String = "CB_DeferredDebit"
    Friend Const FCT1_LABELTXT_CB_PERIODOFCONSIDERATION As String = "CB_PeriodOfConsideration"
    Friend Const FCT_NAMCTL_L_CAPTION As String = "CB_Name"
    Friend Const FCT_NAMCTL_L_DAY As String = "CB_FixedDay"
    Friend Const FCT_NAMCTL_LBLD_CAPTION As String = "CB_DebitDay"
    Friend Const FCT_NAMCTL_BTNO_CAPTION As String = "cOk"
    Friend Const FCT_NAMCTL_BTNC_CAPTION As String = "cCancel"
    Friend Const FCT_NAMMSG_CBAlreadyExist As String = "CB_AlreadyExist"
    Friend Const FCT_NAMMSG_EmptyCB As String = "CB_Empty"
    Friend Const FCT2_MSGTXT_ERROR_CREATION_TITLE As String = "CB_ErrorTitle"

    ' Caption prefixes: a button's text is the mnemonic mark then its text.
    Friend Const BTN_OK As String = "&"
    Friend Const cSep As String = ""

End Module
