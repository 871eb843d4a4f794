' Stand-in for the hidden-string holder TimeSerieKind (the kinds of price series of 021_MainSecurityGain's F_SG.GainCalculation). It decodes nothing: these members have no number,
' so each one returns its own name as the text. Parts add only the members they call.

Friend NotInheritable Class TimeSerieKind

    Friend Const PRCLOSESHARE As String = "PRCLOSESHARE"
    Friend Const PR2 As String = "PR2"
    Friend Const PR1 As String = "PR1"
    Friend Const Close As String = "Close"
    Friend Const Cash As String = "Cash"

End Class
