Imports System.Globalization

' Members of the data layer that only 032_SelectAccount (account panel and account dialogs) uses.
Partial Public Module BddMod

#Region "Enums and structures of the account dialogs"

    ''' <summary>How often a paid account (loan, insurance) by period is valued; 0 is "not set".</summary>
    Public Enum APaidValuePeriod
        None
        Month
        Trimester
        Year
    End Enum

    ''' <summary>When a paid account by period is paid; 0 is "not set".</summary>
    Public Enum APaidPaymentDate
        None
        EndOfMonth
        EndOfTrimester
        EndOfYear
    End Enum

    ''' <summary>A cheque book of an account (CheckBookForm, grid of the account dialog).</summary>
    Public Structure CheckBook
        Public iIdCH As Integer
        Public iIdAccount As Integer
        Public iNumBegin As Integer
        Public iNumEnd As Integer
        Public dDateReceipt As Date
        Public bArchived As Boolean
        Public stNameDecrypted As String
    End Structure

    ''' <summary>A cheque book change waiting for the account dialog's save.</summary>
    Public Structure CheckBookUpd
        Public UpdateKind As UpdateType
        Public strCheckBook As CheckBook
    End Structure

    ''' <summary>A card-debit rule of an account (DebitRuleForm, grid of the account dialog).</summary>
    Public Structure CardDebit
        Public iIdCB As Integer
        Public iIdAccount As Integer
        Public iIndexLineDGV As Integer
        Public iDebitDay As Integer
        Public iFixedDay As Integer
        Public iPeriodOfConsideration As Integer
        Public bArchived As Boolean
        Public bDefferedDebit As Boolean
        Public bWorkingDayDebit As Boolean
        Public stNameDecrypted As String
    End Structure

    ''' <summary>A card-debit change waiting for the account dialog's save.</summary>
    Public Structure CardDebitUpdate
        Public UpdateKind As UpdateType
        Public strCB As CardDebit
    End Structure

    ''' <summary>A holder added to or removed from an account, waiting for the account dialog's save.</summary>
    Public Structure HolderAccountAssociateUpd
        Public UpdateKind As UpdateType
        Public strHolder As Holder
        Public strAccount As AccountHolder
    End Structure

    ''' <summary>A rate of a paid account by period (F_Rate), waiting for the account dialog's save.</summary>
    Public Structure RateUpd
        Public UpdateKind As UpdateType
        Public dBeginDate As Date
        Public dcAnnualRate As Decimal
        Public dcBeginAmount As Decimal
    End Structure

#End Region

End Module
