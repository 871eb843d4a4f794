Imports Xunit

Public Class IconTests

    <Fact>
    Public Sub F_Icon_HoldsTheImagesUnderTheDesignerKeys()
        Using oIcon As New GesFineIcon.F_Icon
            ' The exact count of 186 fails whenever an image is added to or removed from the
            ' generic list.
            Assert.Equal(186, oIcon.ImageList_generic.Images.Count)
            Assert.True(oIcon.ImageList_generic.Images.ContainsKey("icon_add.ico"))
            ' The string indexer returns Nothing for an unknown key, so NotNull confirms the key
            ' is present.
            Assert.NotNull(oIcon.ImageList_graphmenu.Images("icon_print.ico"))
        End Using
    End Sub

End Class
