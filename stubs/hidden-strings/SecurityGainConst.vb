' Stand-in for the hidden-string holder SecurityGainConst (021_MainSecurityGain's data set tables, columns, settings keys and graph menu names, F_SG.GainCalculation). It decodes nothing: these members have no number,
' so each one returns its own name as the text. Parts add only the members they call.

Friend NotInheritable Class SecurityGainConst

    Friend Const LoopTable As String = "LoopTable"
    Friend Const DailyPrice_FieldPrDate As String = "DailyPrice_FieldPrDate"
    Friend Const DailyPrice_FieldPrClose As String = "DailyPrice_FieldPrClose"
    Friend Const Seek_Table As String = "Seek_Table"
    Friend Const oGSetting As String = "oGSetting"
    Friend Const oGCollPrice As String = "oGCollPrice"
    Friend Const Xml_NAVDistributeByNav As String = "Xml_NAVDistributeByNav"
    Friend Const Xml_NAVByShareWanted As String = "Xml_NAVByShareWanted"
    Friend Const oGContextGroup As String = "oGContextGroup"
    Friend Const oGCollMergeTS As String = "oGCollMergeTS"
    Friend Const Xml_NAVWithPliquidGiven As String = "Xml_NAVWithPliquidGiven"
    Friend Const Xml_NAVModeFieldIndex As String = "Xml_NAVModeFieldIndex"
    Friend Const Xml_Game As String = "Xml_Game"
    Friend Const Valo_sTSTitle As String = "Valo_sTSTitle"
    Friend Const Valo As String = "Valo"
    Friend Const TSGENPF As String = "TSGENPF"

End Class
