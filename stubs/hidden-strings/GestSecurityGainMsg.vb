' Stand-in for the hidden-string holder GestSecurityGainMsg (text keys of 021_MainSecurityGain's graph menu, F_SG.GainCalculation). It decodes nothing: these members have no number,
' so each one returns its own name as the text. Parts add only the members they call.

Friend NotInheritable Class GestSecurityGainMsg

    Friend Const oGSetting As String = "oGSetting"
    Friend Const oGCollPrice As String = "oGCollPrice"

End Class
