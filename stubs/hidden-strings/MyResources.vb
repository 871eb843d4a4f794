' Stand-in for the hidden-string holder MyResources of 022_MainSecurityGraph (F_SGraph.IndicatorSettings.vb: the caption of its
' error messages and its settings section). It decodes nothing: the member has no number, so it returns its own name.
Friend NotInheritable Class MyResources
    Friend Const MsgXML_TitleError As String = "MsgXML_TitleError"
End Class
