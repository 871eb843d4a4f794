''' <summary>Message helpers of GesFine.</summary>
Partial Public Module MsgMod

End Module
