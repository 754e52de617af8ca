' Checks the picture lookups of clsRessources: single images and icons, whole image lists, and the
' MIME icon table. Each case uses a fresh instance that Using disposes. The cases cover valid
' values, file extensions written in different ways, and values outside the enums.
Imports System.Drawing.Imaging
Imports NORNERIO.Standard.Ressourcen16
Imports RF = NORNERIO.Standard.RessourcenFiles

Public Class Part011Tests

    <Fact>
    Public Sub FundpunktAndPieComeFromTheirImageLists()
        Using res As New clsRessources
            ' The Fundpunkt picture comes back at 16 by 16 pixels even though Size_36 is passed.
            Assert.Equal(New Size(16, 16), res.GetImage(eFundpunkte.Sachsen_Green, RF.eFundpunkteSize.Size_36, False).Size)
            ' the last pie picture: Size_36, blue block, cross
            Assert.NotNull(res.GetImage(RF.eTortendiagramm.Cross, RF.eFundpunkteSize.Size_36, RF.eTortendiagrammColor.Dark_Blue))
            Assert.NotNull(res.GetIcon(eIcons.Key))
        End Using
    End Sub

    <Fact>
    Public Sub ImageListOfAType()
        Using res As New clsRessources
            Assert.Equal(121, res.GetImageList(eImageListType.imlFundpunkte_OhneVerlauf).Images.Count)
            Assert.Equal(72, res.GetImageList(eImageListType.imlMimeTypesIcons).Images.Count)
            ' An unknown list type, 99, gives Nothing rather than an exception.
            Assert.Null(res.GetImageList(CType(99, eImageListType)))
        End Using
    End Sub

    <Fact>
    Public Sub MimeIndexByExtension()
        Using res As New clsRessources
            ' Case and a leading dot do not matter, since ".PDF" finds the PDF icon. "png" maps to
            ' icoJpg, and "tar.gz" has no entry, so it falls back to icoDefault.
            Assert.Equal(eMimeTypesIcons.icoPdf, res.GetMimeIndex(".PDF"))
            Assert.Equal(eMimeTypesIcons.icoJpg, res.GetMimeIndex("png"))
            Assert.Equal(eMimeTypesIcons.icoDefault, res.GetMimeIndex("tar.gz"))
            Dim png = res.GetMimeImageArray("docx")
            ' The returned bytes start with 0x89, the first byte of the PNG file signature.
            Assert.Equal(&H89, CInt(png(0)))
        End Using
    End Sub

    <Fact>
    Public Sub OutOfRangeValuesGiveABlankPicture()
        Using res As New clsRessources
            ' Out-of-range enum values still give a 16 by 16 picture from GetImage and GetIcon,
            ' while GetArray gives Nothing.
            Assert.Equal(New Size(16, 16), res.GetImage(CType(-1, eIcons)).Size)
            Assert.Equal(New Size(16, 16), res.GetIcon(CType(500, eIcons)).Size)
            Assert.Null(res.GetArray(CType(500, eGMP16Icons), ImageFormat.Png))
        End Using
    End Sub

End Class
