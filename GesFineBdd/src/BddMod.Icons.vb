Partial Public Module BddMod

    ''' <summary>The image lists of the program.</summary>
    Public oIcon As New GesFineIcon.F_Icon

End Module
