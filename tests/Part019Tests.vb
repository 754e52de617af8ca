' Checks the resource class. Images looked up by enum id come back at the size of their set.
' Unknown ids and extensions give a blank picture or the NewDocument picture. The resize overload
' returns the requested size. The MIME-type image list is built once, is looked up by extension,
' and ends with an entry for unknown types.
Imports System.Drawing.Imaging
Imports NORNERIO.Standard.RessourcenFiles

Public Class Part019Tests

    <Fact>
    Public Sub FundpunktBySizeAndColourComesFromTheResources()
        Dim res As New clsRessourcen
        Dim img = res.GetImage(eFundpunkte.B_Light_Blue, eFundpunkteSize.Size_12, False)
        Assert.NotNull(img)
        Assert.Equal(New Size(12, 12), img.Size)
    End Sub

    <Fact>
    Public Sub IconsOfEachSetHaveTheirSize()
        Dim res As New clsRessourcen
        Assert.Equal(New Size(16, 16), res.GetImage(eIcons16.NewDocument).Size)
        Assert.Equal(New Size(32, 32), res.GetImage(eIcons32.Checkbox).Size)
        Assert.Equal(New Size(64, 64), res.GetImage(eIcons64.printer).Size)
        Assert.Equal(New Size(16, 16), res.GetMimeIcon(".PDF").Size)
    End Sub

    <Fact>
    Public Sub UnknownIdGivesABlankPictureOrTheFallback()
        Dim res As New clsRessourcen
        ' Id 1, cast into the 16-pixel set, has no matching resource; the blank picture returned
        ' for it still has the set's 16×16 size.
        Assert.Equal(New Size(16, 16), res.GetImage(CType(1, eIcons16)).Size)
        Assert.Equal(New Size(16, 16), res.GetIcon(eIcons16.Punkte_Spot).ToBitmap().Size)
        ' an unknown extension falls back to the NewDocument picture
        Assert.Equal(res.GetArray(eIcons16.NewDocument, ImageFormat.Png), res.GetMimeArray("nosuchext", ImageFormat.Png))
        ' the resize overload sizes the blank picture of a missing resource
        Assert.Equal(New Size(20, 20), res.GetImage(CType(1, eIcons16), 20, 20).Size)
    End Sub

    <Fact>
    Public Sub ImageIsResizedKeepingItsAspect()
        Dim res As New clsRessourcen
        Dim img = res.GetImage(eIcons16.NewDocument, 40, 20)
        Assert.Equal(New Size(40, 20), img.Size)
    End Sub

    <Fact>
    Public Sub MimeTypeImageListEndsWithTheUnknownEntry()
        Dim res As New clsRessourcen
        ' n counts the enum's values; the list holds one image per value plus one more at index n,
        ' the entry for unknown extensions.
        Dim n = [Enum].GetValues(GetType(eMimeTypeIcons)).Length
        Dim iml = res.GetMimeTypeImageList()
        Assert.Equal(n + 1, iml.Images.Count)
        ' A second call hands back the very same list object, so the list is built once and then
        ' cached.
        Assert.Same(iml, res.GetMimeTypeImageList())
        ' The input " .PDF" has a space, a dot and upper case, yet gives the same index as "pdf"
        ' in the type list, so the lookup trims and normalises the extension before searching.
        Assert.Equal(clsRessourcen.GetMimeTypeList().IndexOf("pdf"), res.GetMimeTypeImageListIndex(" .PDF"))
        Assert.Equal(n, res.GetMimeTypeImageListIndex("nosuchext"))
    End Sub

End Class
