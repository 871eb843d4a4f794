' Stand-in for the hidden-string holder STLanguage (texts of 025_MainSecurityTrend's graph menu and messages,
' F_STrend.GraphEvents). It decodes nothing: these members have no number, so each one returns its own name as the text.
' Parts add only the members they call.

Friend NotInheritable Class STLanguage

    Friend Const GraphMenu_OptionExcludedWeekEnd As String = "GraphMenu_OptionExcludedWeekEnd"
    Friend Const [Error] As String = "Error"
    Friend Const Percent As String = "Percent"
    Friend Const GraphMenu_Date As String = "GraphMenu_Date"
    Friend Const GetStatusLabelCanvasofTheGraph As String = "GetStatusLabelCanvasofTheGraph"

End Class
