''' <summary>The default column settings of the gain grid.</summary>
Partial Public Module ColumnDefault

    Public GainPeriod As String = String.Empty

End Module
