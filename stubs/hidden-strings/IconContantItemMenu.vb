' Stand-in for the hidden-string holder IconContantItemMenu (image keys of 021_MainSecurityGain's graph menu, F_SG.GainCalculation). It decodes nothing: these members have no number,
' so each one returns its own name as the text. Parts add only the members they call.

Friend NotInheritable Class IconContantItemMenu

    Friend Const ToolStripSetting As String = "ToolStripSetting"
    Friend Const ToolStripItemEditName As String = "ToolStripItemEditName"

End Class
