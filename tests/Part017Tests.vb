' Checks the resource class's lookups: the size of a shadow icon image, the image counts of two
' image lists, and the blank or missing results expected for values outside the enumerations.
Imports NORNERIO.Standard.Ressourcen32

Public Class Part017Tests

    <Fact>
    Public Sub ShadowIconIs32Pixels()
        Using res As New clsRessources
            Assert.Equal(New Size(32, 32), res.GetImage(eIconsShadow.Settings).Size)
            Assert.NotNull(res.GetIcon(eIconsShadow.Ordneriffnen))
        End Using
    End Sub

    <Fact>
    Public Sub ImageListOfAType()
        Using res As New clsRessources
            Assert.Equal(120, res.GetImageList(eImageListType.imlGMP32).Images.Count)
            Assert.Equal(48, res.GetImageList(eImageListType.imlIconsShadow).Images.Count)
            Assert.Null(res.GetImageList(CType(7, eImageListType)))
        End Using
    End Sub

    <Fact>
    Public Sub OutOfRangeValuesGiveABlankPicture()
        Using res As New clsRessources
            ' 48 equals the shadow list's image count asserted above and is used as out of range.
            ' The result is expected to be a blank image of the list's image size.
            Assert.Equal(res.GetImageList(eImageListType.imlIconsShadow).ImageSize, res.GetImage(CType(48, eIconsShadow)).Size)
            Assert.Equal(New Size(32, 32), res.GetIcon(CType(-1, eIcons)).Size)
        End Using
    End Sub

End Class
