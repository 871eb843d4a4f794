' Members of BddMod that 038_SelectSecurity asks for (the security select panel and its dialogs).
' The security types the other security parts (021-031) read too are written here, from 038's callers.
Partial Public Module BddMod

    ''' <summary>The kind of a security.</summary>
    Public Enum SKind
        Equity = 0
        Fund
        Fund_Of_Funds
        Index
        Options
        sStrategy
    End Enum

    ''' <summary>The kind of a security's split.</summary>
    Public Enum SSplitType
        Price = 0
        Split
        Reverse_Split
        Proceed
    End Enum

    ''' <summary>A split of a security (a row of its split table).</summary>
    Public Structure SecuritySplit
        ''' <summary>Name of the data set table the splits are loaded into.</summary>
        Public Const Name As String = "SecuritySplit"
        Public iIdSplit As Integer
        Public iIdSecurity As Integer
        Public oSplitType As SSplitType
        Public dDate As Date
        Public bRatioDivision As Boolean
        Public dcRatioValue As Decimal
    End Structure

    ''' <summary>An alert of a security (a row of its alert table).</summary>
    Public Structure SecurityAlert
        ''' <summary>Name of the data set table the alerts are loaded into.</summary>
        Public Const Name As String = "SecurityAlert"
        Public iIdAlert As Integer
        Public iIdSecurity As Integer
        Public oSignal As Object
        Public oTypeValue As Object
        Public dcValue As Decimal
        Public iPeriod As Integer
        Public dDateBegin As Date
        Public dDateEnd As Date
    End Structure

    ''' <summary>A split edited in the security dialog and how (UpdateKind) it is to be saved.</summary>
    Public Structure SecuritySplitUpd
        Public UpdateKind As UpdateType
        Public strSplit As SecuritySplit
    End Structure

    ''' <summary>An alert edited in the security dialog and how (UpdateKind) it is to be saved.</summary>
    Public Structure SecurityAlertUpd
        Public UpdateKind As UpdateType
        Public strAlert As SecurityAlert
    End Structure

End Module
