' The account book's own state, shared by its forms: the flags that keep
' the forms' events from running while a form fills itself, the settings of the account ticked in single mode
' and the kind of the input dialog F_Input. Their texts (names of plug-ins, DLLs and tables) are hidden: the
' stand-ins are in stubs/hidden-strings.

''' <summary>The account book's flags.</summary>
Partial Public Module AccountBookVariable

    ''' <summary>True while a form fills its controls: their change events do nothing.</summary>
    Public bGlobalInProgress As Boolean = False
    ''' <summary>True while the grids keep their selection when they lose the focus.</summary>
    Public bDeSelectOnLostFocusMain As Boolean = False
    ''' <summary>The sort of the transactions (the order part of the SQL), read from the search settings.</summary>
    Public stSortData As String = String.Empty

    ''' <summary>
    ''' Tells the result of a bank-file import: iResult lines imported, 0 none to import, -1 none read, -2 an error
    ''' (shown already).
    ''' </summary>
    Public Sub ImportTCMsg(ByVal iResult As Integer)
        Select Case iResult
            Case Is > 0 : GesFineBdd.BddMod.oMsg.ShowDialog(String.Format(GesFineBdd.BddMod.oRM.GetString("ImportTC_Done"), iResult), GesFineBdd.BddMod.oRM.GetString("ImportTC_Title"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case 0 : GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ImportTC_Nothing"), GesFineBdd.BddMod.oRM.GetString("ImportTC_Title"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case -1 : GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ImportTC_NoneRead"), GesFineBdd.BddMod.oRM.GetString("ImportTC_Title"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    ''' <summary>The value F_Input asks for.</summary>
    Public Enum InputType
        Compare
        ThirdParty
        DateValue
        Kind
    End Enum

End Module

''' <summary>The settings of the account book: decimals of the account shown, mode, bank statement, cheque book and card.</summary>
Public Module AccountBookSetting

    Public A_NbDecimalMax As Integer = 2
    Public A_NbDecimalDisplay As Integer = 2
    ''' <summary>True: the transactions of all ticked accounts (multi mode); False: those of one account.</summary>
    Public EnableMultiAccount As Boolean = False
    Public dBankStatement As Date = Date.MinValue
    Public iIdCheckBook As Integer = 0
    Public iIdCB As Integer = 0
    ''' <summary>True: the future transactions are not shown; bDisplayWithoutTCOld: the past ones are not shown.</summary>
    Public bDisplayWithoutTCFutur As Boolean = False
    Public bDisplayWithoutTCOld As Boolean = False

End Module

''' <summary>The default column settings of the account book's grids (written by PluginClass.Init from the grids' columns).</summary>
Partial Public Module ColumnDefault

    Public TC As String = String.Empty
    Public TCSynthesis As String = String.Empty

End Module

''' <summary>The kinds of the lines the bulk edit of the account book changes (F_ABM.BulkEdit).</summary>
Public Enum TransactionKind
    NormalTransfer
    UnilateralTransfer
    Debit_Holder_Balance
    Credit_Holder_Balance
    Holder_Transfer
    Encaissement_immediat
    Decaissement_immediat
    Encaissement_a_terme
    Decaissement_a_terme
    VALEUR_ASSOCIEE
    Espece
    Credit_Card
    Cheque
End Enum

''' <summary>What the account panel allows (IPlugin.ApplyMultiModeTicking): ticking several accounts or not.</summary>
Public Enum eTicking
    CanTicking
    BanTicking
End Enum
