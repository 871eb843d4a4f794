Imports GesFineBdd.BddMod

''' <summary>
''' Settings of the account panel, shared by the panel (SelectAccountForm2), the account dialogs and
''' the reflection getters of SetGetSetting. Every member is Shared: one copy for the whole program.
''' </summary>
Public Class AccountSetting
    ''' <summary>True while archived accounts are shown in the tree (TSMI_A_ShowArchived).</summary>
    Public Shared DisplayArchivedAccount As Boolean = False
    ''' <summary>Largest decimal counts among the ticked accounts (set by SetLabelContent).</summary>
    Public Shared A_NbDecimalMax As Integer
    Public Shared A_NbDecimalDisplay As Integer
    ''' <summary>Which check is in progress (tree, double-click or none).</summary>
    Public Shared eInCheck As CheckStatus = CheckStatus.Null
    ''' <summary>Ticking mode of the tree: Multi reads/writes TA_account.Checked, Single SingleChecked.</summary>
    Public Shared oMultiOrSingleMode As MultiOrSingleMode = MultiOrSingleMode.Multi
End Class

''' <summary>Working flags of the account forms.</summary>
Public Class AccountVariable
    ''' <summary>True while code (not the user) changes checks or values, so the change handlers do nothing.</summary>
    Public Shared bGlobalInProgress As Boolean = False

    ''' <summary>What F_Input asks for.</summary>
    Public Enum InputType
        ConvertAmount
    End Enum
End Class
