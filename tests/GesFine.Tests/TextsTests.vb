Imports Xunit

Public Class TextsTests

    <Fact>
    Public Sub oRM_FindsAKeyOfTheTextFiles_AndNothingForAnUnknownKey()
        ' A known key returns its text, and an unknown key returns Nothing rather than throwing.
        Assert.Equal("GesFine", GesFineBdd.BddMod.oRM.GetString("GesFine"))
        Assert.Null(GesFineBdd.BddMod.oRM.GetString("NoSuchKey_0"))
    End Sub

End Class
