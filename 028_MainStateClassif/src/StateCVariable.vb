''' <summary>
''' Module-wide state for the plugin: a busy flag and one graph point record.
''' </summary>
Public Module StateCVariable

    ''' <summary>
    ''' ApplyParameters raises this around each control change and clears it on error.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

    Public Structure GraphClassif
        Public iIdClassif As Integer
        Public iIdSubClassif As Integer
        Public dDateReference As Date
        Public dcValue As Decimal
        Public stListIdSecurity As String
        Public oStateCDataType As GesFineBdd.BddMod.StateCDataType
    End Structure

End Module
