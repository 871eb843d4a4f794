' Members that only 019_MainLoan uses.
Partial Public Module BddMod

    ''' <summary>A month of a loan's schedule (Tag of a row of 019's grid): its number, repaid capital and interest.</summary>
    Public Structure LoanMonth
        Public iMonth As Integer
        Public dcPPmt As Decimal
        Public dcIPmt As Decimal
    End Structure

End Module
