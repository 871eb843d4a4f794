' Stand-in for the hidden settings keys of 012_MainAccountBook's module ColumnDefault (the keys of the saved column
' settings of the account book's grids, F_ABM.ButtonEvents). It decodes nothing: these members have no number, so each one
' returns its own name as the id's text. Parts add only the members they call. The module's values (TC,
' TCSynthesis) are in 012_MainAccountBook/src/AccountBook.Modules.vb.

Partial Module ColumnDefault

    Friend Const ColumnSetting_AccountBook As String = "ColumnSetting_AccountBook"
    Friend Const ColumnSetting_AccountBookSynthesis As String = "ColumnSetting_AccountBookSynthesis"
    ' 031_MainStateTS: the default column settings of the cash-flow and paid-gains grids.
    Friend Const StateTSCashFlow As String = "StateTSCashFlow"
    Friend Const StateTSPaidGains As String = "StateTSPaidGains"

End Module
