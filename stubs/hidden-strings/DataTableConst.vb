' Stand-in for the hidden-string holder DataTableConst (the table and columns of the price series that 021_MainSecurityGain's F_SG.GainCalculation reads). It decodes nothing: these members have no number,
' so each one returns its own name as the text. Parts add only the members they call.

Friend NotInheritable Class DataTableConst

    Friend Const FieldDtstartstr As String = "FieldDtstartstr"
    Friend Const FieldCollection As String = "FieldCollection"
    Friend Const FieldDtendstr As String = "FieldDtendstr"
    Friend Const FieldSICOVAMTypeCode As String = "FieldSICOVAMTypeCode"
    Friend Const FieldPRClose As String = "FieldPRClose"
    Friend Const FieldPRCLOSESHARE As String = "FieldPRCLOSESHARE"
    Friend Const FieldPR2Last As String = "FieldPR2Last"
    Friend Const FieldPR1Last As String = "FieldPR1Last"
    Friend Const FieldKind As String = "FieldKind"
    Friend Const FieldIdSecurity As String = "FieldIdSecurity"
    Friend Const FieldClose As String = "FieldClose"
    Friend Const FieldCash As String = "FieldCash"
    Friend Const DB_DATATABLE As String = "DB_DATATABLE"

End Class
