' Stand-in for the hidden text constants of 018_MainCurrency's F_CurV (strMainKey*, strMsgAll*, strMainLoadCur*,
' strMainModCur*, strMainAdd2, strSpaceOne/Four, strXmlKey*), whose values are not part of the sources.
' It decodes nothing: each constant holds its own name, as the other stand-ins return their id.
Friend Module CurrencyValueText

    Friend Const strMainAdd2 As String = "strMainAdd2"
    Friend Const strMainKey1 As String = "strMainKey1"
    Friend Const strMainKey12 As String = "strMainKey12"
    Friend Const strMainKey14 As String = "strMainKey14"
    Friend Const strMainKey15 As String = "strMainKey15"
    Friend Const strMainKey17 As String = "strMainKey17"
    Friend Const strMainKey18 As String = "strMainKey18"
    Friend Const strMainKey2 As String = "strMainKey2"
    Friend Const strMainKey5 As String = "strMainKey5"
    Friend Const strMainKey6 As String = "strMainKey6"
    Friend Const strMainKey7 As String = "strMainKey7"
    Friend Const strMainKey8 As String = "strMainKey8"
    Friend Const strMainKey9 As String = "strMainKey9"
    Friend Const strMainLoadCur1 As String = "strMainLoadCur1"
    Friend Const strMainLoadCur2 As String = "strMainLoadCur2"
    Friend Const strMainLoadCur3 As String = "strMainLoadCur3"
    Friend Const strMainModCur1 As String = "strMainModCur1"
    Friend Const strMainModCur2 As String = "strMainModCur2"
    Friend Const strMainModCur3 As String = "strMainModCur3"
    Friend Const strMsgAll1 As String = "strMsgAll1"
    Friend Const strMsgAll11 As String = "strMsgAll11"
    Friend Const strMsgAll13 As String = "strMsgAll13"
    Friend Const strMsgAll15 As String = "strMsgAll15"
    Friend Const strMsgAll16 As String = "strMsgAll16"
    Friend Const strMsgAll5 As String = "strMsgAll5"
    Friend Const strSpaceFour As String = "strSpaceFour"
    Friend Const strSpaceOne As String = "strSpaceOne"
    Friend Const strXmlKeyHelpNameSpace As String = "strXmlKeyHelpNameSpace"
    Friend Const strXmlKeyValueDiff As String = "strXmlKeyValueDiff"

End Module
