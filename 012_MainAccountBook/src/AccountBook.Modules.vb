' The account book's own state, shared by its forms (declared nowhere in the first commit): the flags that keep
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
