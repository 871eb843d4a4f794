' Stand-in for the hidden strings of 012_MainAccountBook's resource file Resource (My.Resources.Resource.StringN:
' column and table names of the text export, F_ABM.ExportText). There is no such resource file: it decodes nothing,
' each member returns its own name as the id's text. Parts add only the members they call.

Namespace My.Resources

    ''' <summary>
    ''' A designer-generated My.Resources class exposes each StringN as a Shared ReadOnly property
    ''' that reads its text through a ResourceManager for the current UI culture; these are
    ''' constants, so callers get the name built in and culture never changes it.
    ''' </summary>
    Friend NotInheritable Class Resource

        Friend Const String1 As String = "String1"
        Friend Const String8 As String = "String8"
        Friend Const String11 As String = "String11"
        Friend Const String32 As String = "String32"
        Friend Const String49 As String = "String49"
        Friend Const String50 As String = "String50"
        Friend Const String51 As String = "String51"
        Friend Const String57 As String = "String57"
        Friend Const String59 As String = "String59"
        Friend Const String60 As String = "String60"
        Friend Const String80 As String = "String80"
        Friend Const String107 As String = "String107"
        Friend Const String108 As String = "String108"
        Friend Const String109 As String = "String109"
        Friend Const String115 As String = "String115"
        Friend Const String122 As String = "String122"
        Friend Const String123 As String = "String123"
        Friend Const String124 As String = "String124"
        Friend Const String125 As String = "String125"
        Friend Const String126 As String = "String126"
        Friend Const String129 As String = "String129"
        Friend Const String130 As String = "String130"
        Friend Const String131 As String = "String131"
        Friend Const String132 As String = "String132"
        Friend Const String133 As String = "String133"
        Friend Const String134 As String = "String134"
        Friend Const String135 As String = "String135"
        Friend Const String136 As String = "String136"
        Friend Const String137 As String = "String137"
        Friend Const String138 As String = "String138"
        Friend Const String139 As String = "String139"
        Friend Const String140 As String = "String140"
        Friend Const String141 As String = "String141"
        Friend Const String142 As String = "String142"
        Friend Const String143 As String = "String143"
        Friend Const String144 As String = "String144"
        Friend Const String145 As String = "String145"
        Friend Const String146 As String = "String146"
        Friend Const String147 As String = "String147"
        Friend Const String148 As String = "String148"
        Friend Const String149 As String = "String149"
        Friend Const String150 As String = "String150"
        Friend Const String151 As String = "String151"
        Friend Const String152 As String = "String152"
        Friend Const String153 As String = "String153"
        Friend Const String154 As String = "String154"
        Friend Const String155 As String = "String155"

    End Class

End Namespace
